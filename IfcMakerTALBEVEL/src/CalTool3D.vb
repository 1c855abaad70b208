''' <summary>
''' Works in 3D with OpenTK double vectors: extending a point along a line, line–plane and
''' segment–triangle intersection, arc and tube generation for rounded corners, and volume, area and
''' centroid formulas. CreateCornerR builds on the others: it locates the fillet's tangent points
''' with Cal_hrz and samples the fillet arc with CreateOrbitPoints, then wraps a cross-section
''' around every arc point. detectIsIntersectedLineSegmentAndPolygon chains the plane-side test, the
''' distance-ratio intersection and the inside-triangle test, each of which rebuilds the triangle's
''' unit normal from the same cross product. Results come back as return values or through ByRef
''' arguments.
''' </summary>
Module CalTool3D

    ''' <summary>
    ''' 2点の座標と長さを与えて任意の位置の座標を取得する
    ''' </summary>
    ''' <param name="pa">点1座標</param>
    ''' <param name="pb">点2座標</param>
    ''' <param name="rl">長さ</param>
    ''' <param name="pk">戻り値座標</param>
    ''' <returns>正常=0（異常 点1=点2)</returns>
    Function Cal_hrz(ByVal pa As OpenTK.Vector3d, ByVal pb As OpenTK.Vector3d,
                     ByVal rl As Double, ByRef pk As OpenTK.Vector3d) As Integer
        Dim TekLen As Double
        Dim TekTi As Double
        Dim iRtc As Integer

        ' Same extension as the 2D Cal_hrz: t = (|AB| + rl)/|AB| places pk at distance rl beyond
        ' pb along pa→pb, or back toward pa when rl is negative, which is how CreateCornerR pulls
        ' points in from a corner. Example: pa=(0,0,0), pb=(0,0,10), rl=-4 gives (0,0,6). pk is
        ' left as passed when the points coincide.
        TekLen = (pa - pb).Length
        If (Math.Abs(TekLen) < 0.0000000001) Then
            iRtc = -1
        Else
            TekTi = (TekLen + rl) / TekLen
            pk.X = pa.X * (1.0 - TekTi) + TekTi * pb.X
            pk.Y = pa.Y * (1.0 - TekTi) + TekTi * pb.Y
            pk.Z = pa.Z * (1.0 - TekTi) + TekTi * pb.Z
            iRtc = 0
        End If

        Return (iRtc)
    End Function

    ''' <summary>
    ''' 平面と直線の交点を取得する
    ''' </summary>
    ''' <param name="stPnt">直線の始点</param>
    ''' <param name="edPnt">直線の終点</param>
    ''' <param name="nVec">平面の法線ベクトル</param>
    ''' <param name="cutV">平面と原点の距離</param>
    ''' <param name="xp">交点座標</param>
    ''' <returns>計算結果(直線と平面が平行=1,正常実行=0)</returns>
    ''' <remarks>カット面と稜線の交点取得に使用予定</remarks>
    Public Function Cal_Cut(ByVal stPnt As OpenTK.Vector3d, ByVal edPnt As OpenTK.Vector3d, ByVal nVec As OpenTK.Vector3d, ByVal cutV As Double, ByRef xp As OpenTK.Vector3d) As Integer
        Dim lnVec As OpenTK.Vector3d

        lnVec = OpenTK.Vector3d.Subtract(edPnt, stPnt)          '直線の方向ベクトルを取得
        ' Normalising the direction makes t a distance along the line from stPnt. The line is
        ' treated as unbounded, so a crossing beyond edPnt or before stPnt is still returned.
        lnVec = OpenTK.Vector3d.Normalize(lnVec)

        Dim nvoL As Double = nVec.X * lnVec.X + nVec.Y * lnVec.Y + nVec.Z * lnVec.Z     '法線ベクトルと直線の方向ベクトルの内積
        ' nVec is not normalised, so the 0.00001 parallel threshold scales with its length.
        ' Example: stPnt=(0,0,0), edPnt=(0,0,10), nVec=(0,0,1), cutV=3 gives t=3 and xp=(0,0,3).
        If Math.Abs(nvoL) < 0.00001 Then
            Return 1                '法線ベクトルと直線の方向ベクトルの内積が0(もしくはそれに準ずる値)の場合は、直線と平面が平行なので交点を求められない
        End If

        '|Nベクトル・Pベクトル|=|Nベクトル・Rベクトル|が成り立つtを求める
        Dim nvoP As Double = nVec.X * stPnt.X + nVec.Y * stPnt.Y + nVec.Z * stPnt.Z     '法線ベクトルと直線の始点
        Dim t As Double = (cutV - nvoP) / nvoL                   'カット面と原点の距離は既知なので|Nベクトル・Pベクトル|は算出済み

        xp.X = stPnt.X + t * lnVec.X        '交点座標はRベクトル=Pベクトル+tQベクトル
        xp.Y = stPnt.Y + t * lnVec.Y
        xp.Z = stPnt.Z + t * lnVec.Z

        Return (0)
    End Function

    ''' <summary>
    ''' (外側用)３点を結ぶ円弧の座標リストを取得する(始点を基準にして補間し、終点は最後に追加する)
    ''' </summary>
    ''' <param name="startPos">円弧の始点座標</param>
    ''' <param name="centerPos">円弧の中心座標</param>
    ''' <param name="endPos">円弧の終点座標</param>
    ''' <param name="segmentNum">円弧の分割数</param>
    ''' <returns>リスト</returns>
    Public Function CreateOrbitPoints(ByVal startPos As OpenTK.Vector3d, ByVal centerPos As OpenTK.Vector3d, ByVal endPos As OpenTK.Vector3d, segmentNum As Integer) As List(Of OpenTK.Vector3d)
        CreateOrbitPoints = New List(Of OpenTK.Vector3d)
        CreateOrbitPoints.Clear()
        Dim stPos As OpenTK.Vector3d = startPos
        Dim edPos As OpenTK.Vector3d = endPos
        Dim aVec As OpenTK.Vector3d = OpenTK.Vector3d.Cross(stPos - centerPos, edPos - centerPos)       'ABの外積ベクトルからの角度を取得
        aVec = OpenTK.Vector3d.Normalize(aVec)
        ' CalculateAngle returns a value from 0 to π, so the arc always takes the shorter way from
        ' start to end about the cross-product axis.
        Dim angle As Double = OpenTK.Vector3d.CalculateAngle(stPos - centerPos, edPos - centerPos)

        ' m runs from 0 to segmentNum−1, so the first point is startPos itself and endPos is
        ' appended exactly at the end, giving segmentNum + 1 points in all. Interpolated points
        ' keep startPos's distance from the centre. Example: segmentNum 4 over 90° rotates by 0°,
        ' 22.5°, 45° and 67.5°, then adds endPos.
        For m_segment As Integer = 0 To segmentNum - 1                   '円弧の分割数より座標を算出
            Dim rotation As OpenTK.Quaterniond = OpenTK.Quaterniond.FromAxisAngle(aVec, angle / segmentNum * m_segment)
            Dim tran As OpenTK.Vector3d = OpenTK.Vector3d.Transform(stPos - centerPos, rotation)
            tran = OpenTK.Vector3d.Add(tran, centerPos)
            CreateOrbitPoints.Add(tran)
        Next
        CreateOrbitPoints.Add(edPos)
    End Function
    ''' <summary>
    ''' 角部の円周と円弧、理込点を作成する
    ''' </summary>
    ''' <param name="stPnt">直線Aの点</param>
    ''' <param name="cnPnt">角の中心点</param>
    ''' <param name="edPnt">直線Bの点</param>
    ''' <param name="CorSegN">角に付ける理込の分割数</param>
    ''' <param name="CirSegN">円の分割数</param>
    ''' <param name="TekR">理込半径</param>
    ''' <param name="TekF">理込の円の半径</param>
    ''' <param name="StCirSw">始点円の作成位置を座標で指定：0＝指定しない,1＝指定する</param>
    ''' <param name="StCir">始点の円弧座標</param>
    ''' <param name="StCirCenter">始点円の中心座標</param>
    ''' <param name="CornerPos">受け取り側：作成された円弧の点のリストを指定</param>
    ''' <param name="CirclePos">受け取り側：作成された円の点のリストを指定</param>
    Public Sub CreateCornerR(ByVal stPnt As OpenTK.Vector3d, ByVal cnPnt As OpenTK.Vector3d, ByVal edPnt As OpenTK.Vector3d, ByVal CorSegN As Integer, ByVal CirSegN As Integer,
                             ByVal TekR As Double, ByVal TekF As Double, ByVal StCirSw As Integer, ByVal StCir As List(Of OpenTK.Vector3d), ByVal StCirCenter As OpenTK.Vector3d,
                             ByRef CornerPos As List(Of OpenTK.Vector3d), ByRef CirclePos As List(Of List(Of OpenTK.Vector3d)))
        Dim TekR_ang As Double = OpenTK.Vector3d.CalculateAngle(stPnt - cnPnt, edPnt - cnPnt)           '理み込の始点、中心点、終点から円弧の半径、角度を取得
        ' Tangent length: a circle of radius TekR touching both legs meets each leg TekR/tan(θ/2)
        ' from the corner. Example: legs along +X and +Y from (0,0,0) with TekR=1 give θ=π/2 and a
        ' tangent length of 1.
        Dim TekR_len As Double = TekR / Math.Tan(TekR_ang / 2.0)

        Dim cnPnt2Pnt As OpenTK.Vector3d                                                                '角点から理込始点と終点への距離
        Call Cal_hrz(stPnt, cnPnt, -TekR_len, cnPnt2Pnt)                                                '理込中心点の算出は始点、終点、中心点の交点から理込半径分短い点を結んだ直線の中点座標となるため、それぞれの座標が必要で内分点を求める
        Dim cnPnt2EdPnt As OpenTK.Vector3d                                                                '求めた内分点から理込の中心点を求める
        ' With rl = −TekR_len, Cal_hrz stops TekR_len short of cnPnt on each leg, giving the two
        ' tangent points, (1,0,0) and (0,1,0) in the example.
        Call Cal_hrz(edPnt, cnPnt, -TekR_len, cnPnt2EdPnt)

        ' The fillet centre is TekR/sin(θ/2) from the corner and the tangent-point midpoint is
        ' TekR_len·cos(θ/2) from it; their difference reduces to TekR·sin(θ/2). In the example
        ' X≈0.707, which moves the midpoint (0.5,0.5,0) away from the corner to the centre
        ' (1,1,0).
        Dim X As Double = TekR * Math.Sin(TekR_ang / 2.0)                                               '理込と理込の中点までの距離
        Dim Strt As OpenTK.Vector3d = (cnPnt2Pnt + cnPnt2EdPnt) / 2.0                                   '理込始点と理込終点の中点
        Dim cnPnt2Strt As OpenTK.Vector3d                                                               '角点から理込始点と終点の中点への距離
        Call Cal_hrz(cnPnt, Strt, X, cnPnt2Strt)                                                        '中心点と中点からに距離を指定して座標を取得して、円弧の中心座標を求める

        Dim A As OpenTK.Vector3d = OpenTK.Vector3d.Subtract(cnPnt, cnPnt2Strt)                          '法線ベクトル上に指定するAベクトルを算出
        A = OpenTK.Vector3d.Normalize(A)

        ' CornerPos runs from the tangent point on the stPnt leg to the one on the edPnt leg,
        ' CorSegN + 1 points; each branch below produces one cross-section per point.
        CornerPos = CreateOrbitPoints(cnPnt2Pnt, cnPnt2Strt, cnPnt2EdPnt, CorSegN)                      '角の円弧を作成する座標を求める

        If StCirSw = 0 Then                                                                             '座標指定がない場合の処理
            Dim VectorA As OpenTK.Vector3d = OpenTK.Vector3d.Cross(cnPnt2EdPnt - cnPnt2Strt, cnPnt2Pnt - cnPnt2Strt)                            '法線ベクトルAを求める
            VectorA = OpenTK.Vector3d.Normalize(VectorA)

            ' VectorB is the arc's tangent at the point and VectorC points to the fillet centre.
            ' VectorD, their cross product, lies along the arc's normal, so C and D span the plane
            ' across the arc in which the circle is drawn.
            For cnt01 As Integer = 0 To CornerPos.Count - 1                                                                     '取得した座標で円周を作成する
                Dim VectorB As OpenTK.Vector3d = OpenTK.Vector3d.Normalize(OpenTK.Vector3d.Cross(CornerPos(cnt01) - cnPnt2Strt, VectorA))     '法線ベクトルABを求める
                Dim VectorC As OpenTK.Vector3d = cnPnt2Strt - CornerPos(cnt01)                                                      '中心と作成中の点からベクトルCを求める
                VectorC = OpenTK.Vector3d.Normalize(VectorC)
                Dim VectorD As OpenTK.Vector3d = OpenTK.Vector3d.Cross(VectorB, VectorC)                                            '法線ベクトルABCを求める
                VectorD = OpenTK.Vector3d.Normalize(VectorD)

                ' Circles are appended and then read back as CirclePos(cnt01), so CirclePos must
                ' be empty on entry.
                CirclePos.Add(New List(Of OpenTK.Vector3d))
                ' cnt02 runs from 0 to CirSegN inclusive, so each circle has CirSegN + 1 points
                ' and the last one (θ = 2π) repeats the first. TekF·0.5 is the radius, so TekF
                ' acts as the diameter.
                For cnt02 As Integer = 0 To CirSegN                                                                                 '円弧の分割数より座標を算出。中心と作成中の点からベクトルCを求める
                    Dim Theta As Double = 2.0 * Math.PI / CirSegN * cnt02                                                           'cnt02の位置から円弧分割し、その角度を戻す
                    Dim tmpV As OpenTK.Vector3d

                    tmpV.X = CornerPos(cnt01).X + TekF * 0.5 * (VectorC.X * Math.Cos(Theta) + VectorD.X * Math.Sin(Theta))
                    tmpV.Y = CornerPos(cnt01).Y + TekF * 0.5 * (VectorC.Y * Math.Cos(Theta) + VectorD.Y * Math.Sin(Theta))
                    tmpV.Z = CornerPos(cnt01).Z + TekF * 0.5 * (VectorC.Z * Math.Cos(Theta) + VectorD.Z * Math.Sin(Theta))
                    CirclePos(cnt01).Add(tmpV)
                Next
            Next
        Else                                                                                                                                                                    '座標指定がある場合の処理
            CirclePos.Add(New List(Of OpenTK.Vector3d))
            ' The supplied profile StCir is moved rigidly so that StCirCenter lands on the first
            ' arc point; it becomes cross-section 0.
            Dim stDiff As OpenTK.Vector3d = OpenTK.Vector3d.Subtract(CornerPos(0), StCirCenter)
            For cnt As Integer = 0 To StCir.Count - 1                                                       'Strt部の平面の座標をRの中心と変位を求めて追加
                CirclePos(0).Add(OpenTK.Vector3d.Add(StCir(cnt), stDiff))
            Next

            ' This cross product uses the same operand order as CreateOrbitPoints, so rotating
            ' about VectorA by Theta carries CornerPos(0) onto CornerPos(cnt01). Each
            ' cross-section is section 0 turned with it about the fillet centre.
            Dim VectorA As OpenTK.Vector3d = OpenTK.Vector3d.Cross(cnPnt2Pnt - cnPnt2Strt, cnPnt2EdPnt - cnPnt2Strt)                            '法線ベクトルAを求める
            VectorA = OpenTK.Vector3d.Normalize(VectorA)

            For cnt01 As Integer = 1 To CornerPos.Count - 1                                                                 'CornerPos(1)からCornerPos(C.Count - 1)の座標で円周を作成する
                Dim Theta As Double = OpenTK.Vector3d.CalculateAngle(CornerPos(0) - cnPnt2Strt, CornerPos(cnt01) - cnPnt2Strt)                         '追加する点と中心点の差の角度を求める
                Dim q As OpenTK.Quaterniond = OpenTK.Quaterniond.FromAxisAngle(VectorA, Theta)                                          'CirclePos(0)をcnPnt2Strtを中心にVectorA方向にTheta分回転
                CirclePos.Add(New List(Of OpenTK.Vector3d))

                For cnt02 As Integer = 0 To CirclePos(0).Count - 1
                    Dim tmpV As OpenTK.Vector3d

                    tmpV = OpenTK.Vector3d.Transform(CirclePos(0)(cnt02) - cnPnt2Strt, q)
                    tmpV = OpenTK.Vector3d.Add(tmpV, cnPnt2Strt)
                    CirclePos(cnt01).Add(tmpV)
                Next cnt02
            Next cnt01

        End If
    End Sub

    ''' <summary>
    ''' Segment–triangle hit test in three steps. parat is written whenever the segment straddles
    ''' the plane, and xp only when the crossing also lies inside the triangle.
    ''' </summary>
    Public Function detectIsIntersectedLineSegmentAndPolygon(ByVal a As OpenTK.Vector3d, ByVal b As OpenTK.Vector3d, ByVal v0 As OpenTK.Vector3d, ByVal v1 As OpenTK.Vector3d, ByVal v2 As OpenTK.Vector3d, ByRef xp As OpenTK.Vector3d, ByRef parat As Double) As Boolean
        If detectCollisionLineSegmentAndPlane(a, b, v0, v1, v2) = True Then '線分が平面と交差するかどうかの判定
            Dim s As OpenTK.Vector3d
            s = calcIntersectionLineSegmentAndPlane(a, b, v0, v1, v2, parat) '線分と平面の交点を求める
            If detectPointIsEnclosedByPolygon(s, v0, v1, v2) = True Then '求めた交点が三角形内に存在するかを判定
                xp = s
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Inside test for a point assumed to lie in the triangle's plane. For each edge, the unit
    ''' cross product of the edge and the vector to p must have a dot product within 0.0001 of 1
    ''' with the triangle's normal, meaning p is on the inner side of all three edges.
    ''' </summary>
    Public Function detectPointIsEnclosedByPolygon(ByVal p As OpenTK.Vector3d, ByVal v0 As OpenTK.Vector3d, ByVal v1 As OpenTK.Vector3d, ByVal v2 As OpenTK.Vector3d) As Boolean
        Dim normal As OpenTK.Vector3d = OpenTK.Vector3d.Normalize(OpenTK.Vector3d.Cross(v1 - v0, v2 - v1))
        Dim n1 As OpenTK.Vector3d = OpenTK.Vector3d.Normalize(OpenTK.Vector3d.Cross(v1 - v0, p - v1))
        Dim n2 As OpenTK.Vector3d = OpenTK.Vector3d.Normalize(OpenTK.Vector3d.Cross(v2 - v1, p - v2))
        Dim n3 As OpenTK.Vector3d = OpenTK.Vector3d.Normalize(OpenTK.Vector3d.Cross(v0 - v2, p - v0))

        If 1.0 - OpenTK.Vector3d.Dot(normal, n1) > 0.0001 Then
            Return False
        ElseIf 1.0 - OpenTK.Vector3d.Dot(normal, n2) > 0.0001 Then
            Return False
        ElseIf 1.0 - OpenTK.Vector3d.Dot(normal, n3) > 0.0001 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Uses unsigned distances, so t = near/(near + far) is the crossing's fraction along a→b only
    ''' when a and b lie on opposite sides, as detectCollisionLineSegmentAndPlane establishes first.
    ''' Example: distances 2 and 6 give t = 0.25.
    ''' </summary>
    Public Function calcIntersectionLineSegmentAndPlane(ByVal a As OpenTK.Vector3d, ByVal b As OpenTK.Vector3d, ByVal v0 As OpenTK.Vector3d, ByVal v1 As OpenTK.Vector3d, ByVal v2 As OpenTK.Vector3d, ByRef parat As Double) As OpenTK.Vector3d
        Dim nearDistance As Double = calcDistancePointAndPlane(a, v0, v1, v2)
        Dim farDistance As Double = calcDistancePointAndPlane(b, v0, v1, v2)

        Dim t As Double = nearDistance / (nearDistance + farDistance)
        parat = t
        Return (b - a) * t + a
    End Function

    ''' <summary>
    ''' Any point of the plane serves as the reference, so the centroid is used with the unit
    ''' normal; the absolute value drops the side.
    ''' </summary>
    Public Function calcDistancePointAndPlane(ByVal p As OpenTK.Vector3d, ByVal v0 As OpenTK.Vector3d, ByVal v1 As OpenTK.Vector3d, ByVal v2 As OpenTK.Vector3d) As Double
        Dim normal As OpenTK.Vector3d = OpenTK.Vector3d.Normalize(OpenTK.Vector3d.Cross(v1 - v0, v2 - v1))
        Dim offset As OpenTK.Vector3d = (v0 + v1 + v2) / 3.0
        Return Math.Abs(OpenTK.Vector3d.Dot(normal, p - offset))
    End Function

    ''' <summary>
    ''' Endpoints on opposite sides give a negative product of signed distances. The small positive
    ''' allowance of 0.00001 also accepts endpoints lying on or very near the plane.
    ''' </summary>
    Public Function detectCollisionLineSegmentAndPlane(ByVal a As OpenTK.Vector3d, ByVal b As OpenTK.Vector3d, ByVal v0 As OpenTK.Vector3d, ByVal v1 As OpenTK.Vector3d, ByVal v2 As OpenTK.Vector3d) As Boolean
        Dim normal As OpenTK.Vector3d = OpenTK.Vector3d.Normalize(OpenTK.Vector3d.Cross(v1 - v0, v2 - v1))
        Dim offset As OpenTK.Vector3d = (v0 + v1 + v2) / 3.0

        If OpenTK.Vector3d.Dot(a - offset, normal) * OpenTK.Vector3d.Dot(b - offset, normal) <= 0.00001 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Signed tetrahedron volume: the six terms expand the determinant of the edge vectors a−z, b−z
    ''' and c−z, i.e. (a−z)·((b−z)×(c−z))/6. The sign therefore flips when a, b, c are listed in the
    ''' other rotational order. Example: z at the origin with a=(1,0,0), b=(0,1,0), c=(0,0,1) gives
    ''' 1/6.
    ''' </summary>
    Public Function cal_tetrahedron(a As OpenTK.Vector3d, b As OpenTK.Vector3d, c As OpenTK.Vector3d, z As OpenTK.Vector3d) As Double
        Dim vector_a As New OpenTK.Vector3d(a.X - z.X, a.Y - z.Y, a.Z - z.Z)
        Dim vector_b As New OpenTK.Vector3d(b.X - z.X, b.Y - z.Y, b.Z - z.Z)
        Dim vector_c As New OpenTK.Vector3d(c.X - z.X, c.Y - z.Y, c.Z - z.Z)

        Return ((vector_a.Y * vector_b.Z * vector_c.X) _
            + (vector_a.Z * vector_b.X * vector_c.Y) _
            + (vector_a.X * vector_b.Y * vector_c.Z) _
            - (vector_a.Z * vector_b.Y * vector_c.X) _
            - (vector_a.X * vector_b.Z * vector_c.Y) _
            - (vector_a.Y * vector_b.X * vector_c.Z)) / 6.0
    End Function

    ''' <summary>
    ''' Centroid of the tetrahedron, the mean of its four vertices.
    ''' </summary>
    Public Function cal_tetrahedron_G(a As OpenTK.Vector3d, b As OpenTK.Vector3d, c As OpenTK.Vector3d, z As OpenTK.Vector3d) As OpenTK.Vector3d
        Return (New OpenTK.Vector3d(
                (a.X + b.X + c.X + z.X),
                (a.Y + b.Y + c.Y + z.Y),
                (a.Z + b.Z + c.Z + z.Z))) / 4.0
    End Function

    ''' <summary>
    ''' Half the length of the cross product of the two edges from a. Example: (0,0,0), (2,0,0),
    ''' (0,3,0) gives 6/2 = 3.
    ''' </summary>
    Public Function cal_triangleArea(a As OpenTK.Vector3d, b As OpenTK.Vector3d, c As OpenTK.Vector3d) As Double
        Dim ob As New OpenTK.Vector3d(b.X - a.X, b.Y - a.Y, b.Z - a.Z)
        Dim oc As New OpenTK.Vector3d(c.X - a.X, c.Y - a.Y, c.Z - a.Z)

        Return Math.Sqrt(Math.Pow(ob.Y * oc.Z - ob.Z * oc.Y, 2) _
                       + Math.Pow(ob.Z * oc.X - ob.X * oc.Z, 2) _
                       + Math.Pow(ob.X * oc.Y - ob.Y * oc.X, 2)) / 2.0
    End Function

    ''' <summary>
    ''' ポリゴンの面積を求める
    ''' </summary>
    ''' <param name="p">座標列</param>
    ''' <returns>ポリゴンの面積</returns>
    Public Function cal_polygonArea(p As List(Of OpenTK.Vector2d)) As Double
        ' Shoelace formula: each term is the cross product of consecutive vertices, and the last
        ' index pairs with p(0) to close the polygon. The result is signed, positive for
        ' counterclockwise order; the unit square (0,0),(1,0),(1,1),(0,1) gives 1. An empty list
        ' gives 0, and repeating the first point at the end changes nothing because that closing
        ' term is 0.
        Dim Signed_Sum As Double = 0

        For m_index As Integer = 0 To p.Count - 1
            If m_index = p.Count - 1 Then
                Signed_Sum = Signed_Sum + (p(m_index).X * p(0).Y - p(m_index).Y * p(0).X)
            Else
                Signed_Sum = Signed_Sum + (p(m_index).X * p(m_index + 1).Y - p(m_index).Y * p(m_index + 1).X)
            End If
        Next

        Return Signed_Sum / 2.0
    End Function

End Module
