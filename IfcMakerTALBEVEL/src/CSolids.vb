' Builds closed triangle meshes for several ElementInfo solids and computes their volume and
' centroid from those meshes. Each class's MakeFace fills face_p with vertex triples, one triangle
' per triple. It also fills face_v with one normal per vertex and face_l with point pairs drawn as
' edge lines. CalVolume reads only face_p, so MakeFace must run again whenever the points change
' and before CalVolume. CSweptD sweeps a circular section along a polyline, either straight
' between two points or by chaining the corner rings returned by CalTool3D.CreateCornerR.
' CPyramid3, CPyramid4 and CPrism34 triangulate small vertex tables whose default shapes are set
' in their constructors.
Imports OpenTK

''' <summary>
''' A tube of circular section swept along the polyline held in Pnt.
''' </summary>
Public Class CSweptD
    Inherits ElementInfo
    ''' <summary>
    ''' Axis points of the sweep; only the first nPnt are read, so the list must hold at least that
    ''' many.
    ''' </summary>
    Public Pnt As New List(Of Vector3d)
    ''' <summary>
    ''' Count of axis points used: 2 gives a straight tube, 3 or more sends every interior point to
    ''' CreateCornerR.
    ''' </summary>
    Public nPnt As Integer
    ''' <summary>
    ''' Only passed to CreateCornerR; the two-point branch does not read it.
    ''' </summary>
    Public TekR As Double
    ''' <summary>
    ''' Only passed to CreateCornerR; the two-point branch does not read it.
    ''' </summary>
    Public SegNum As Integer
    ''' <summary>
    ''' Angular steps around the section; a ring built in the two-point branch has CirNum+1 points
    ''' because its first and last coincide, e.g. 24 gives 25 points 15 degrees apart.
    ''' </summary>
    Public CirNum As Integer
    ''' <summary>
    ''' Section diameter: ring points sit Tekfai*0.5 from the axis, so the default 0.016 gives a
    ''' radius of 0.008.
    ''' </summary>
    Public Tekfai As Double

    ''' <summary>
    ''' Starts with an empty axis and white opaque colour, so Pnt and nPnt must be filled before
    ''' MakeFace.
    ''' </summary>
    Sub New()
        MyBase.New
        Pnt.Clear()
        nPnt = 0
        TekR = 0.048
        SegNum = 9
        CirNum = 24
        Tekfai = 0.016
        LayerNo = 0
        cR = 255
        cG = 255
        cB = 255
        cA = 1.0
        face_p = New List(Of Vector3d)
        face_v = New List(Of Vector3d)
        face_p.Clear()
        face_v.Clear()

    End Sub

    Public Overrides Sub MakeFace()
        ' PnC holds ring centres and Skel one ring of section points per centre; entry k of Skel
        ' belongs to entry k of PnC, which every mesh loop below relies on.
        Dim PnC As New List(Of Vector3d)
        Dim Skel As New List(Of List(Of Vector3d))
        Dim PnC_T As New List(Of Vector3d)
        Dim Skel_T As New List(Of List(Of Vector3d))
        PnC.Clear()
        Skel.Clear()

        '円形断面スイープ要素の場合
        If nPnt = 2 Then
            Dim n1, n2, n3, vv As Vector3d
            Dim fai As Double
            ' n1 is the unit axis direction; n2 and n3 become the two unit directions spanning the
            ' section plane.
            n1 = Vector3d.Subtract(Pnt(1), Pnt(0))
            n1.Normalize()
            ' When n1.X is near zero the X axis is already square to n1, since their dot product
            ' is n1.X, so it becomes n2; otherwise n2 is n1 turned 90 degrees within the XY plane.
            If (Math.Abs(n1.X) < 0.00001) And (Math.Abs(n1.X) < 0.00001) Then
                n2.X = 1
                n2.Y = 0
                n2.Z = 0
            Else
                n2.X = -n1.Y
                n2.Y = n1.X
                n2.Z = 0
            End If

            n2 = Vector3d.Normalize(n2)
            ' n2 x n1 completes the section basis, so n2*cos + n3*sin traces a circle square to
            ' the axis.
            n3 = Vector3d.Cross(n2, n1)

            '面の計算
            Dim PnC1, PnC2 As New List(Of Vector3d)
            ' The loop runs CirNum+1 times so the ring closes: iv = 0 and iv = CirNum give the
            ' same point.
            For iv = 0 To CirNum - 0
                fai = 2 * Math.PI / CirNum * iv
                ' Only this second assignment is kept, so the angle runs down from 2π to 0; with
                ' CirNum 24, iv = 1 gives 2π - π/12.
                fai = 2 * Math.PI - 2 * Math.PI / CirNum * iv '右カットが考慮されてない（簡単のため省略）

                'オフセットは無し
                vv = New Vector3d()
                vv.X = Pnt(0).X + Tekfai * 0.5 * (n2.X * Math.Cos(fai) + n3.X * Math.Sin(fai))
                vv.Y = Pnt(0).Y + Tekfai * 0.5 * (n2.Y * Math.Cos(fai) + n3.Y * Math.Sin(fai))
                vv.Z = Pnt(0).Z + Tekfai * 0.5 * (n2.Z * Math.Cos(fai) + n3.Z * Math.Sin(fai))
                PnC1.Add(vv)
                'オフセットは無し
                vv = New Vector3d()
                vv.X = Pnt(1).X + Tekfai * 0.5 * (n2.X * Math.Cos(fai) + n3.X * Math.Sin(fai))
                vv.Y = Pnt(1).Y + Tekfai * 0.5 * (n2.Y * Math.Cos(fai) + n3.Y * Math.Sin(fai))
                vv.Z = Pnt(1).Z + Tekfai * 0.5 * (n2.Z * Math.Cos(fai) + n3.Z * Math.Sin(fai))

                PnC2.Add(vv)
            Next

            ' Both rings use the same angles, so point j of PnC1 and point j of PnC2 lie on one
            ' line parallel to the axis.
            PnC.Add(Pnt(0))
            PnC.Add(Pnt(1))
            Skel.Add(PnC1)
            Skel.Add(PnC2)

        Else
            Dim tPnC_T As New List(Of Vector3d)
            tPnC_T.Clear()
            Dim tPnT_S As Vector3d
            tPnT_S = New Vector3d
            Dim tFreeQ As Integer
            tFreeQ = 0

            ' Each interior point is passed with its two neighbours; tFreeQ is 0 on the first call
            ' and 1 afterwards, when the last ring and centre gathered so far go back in as tPnC_T
            ' and tPnT_S.
            For jPt = 1 To nPnt - 2
                PnC_T.Clear()
                Skel_T.Clear()
                CalTool3D.CreateCornerR(Pnt(jPt - 1), Pnt(jPt), Pnt(jPt + 1), SegNum, CirNum, TekR, Tekfai, tFreeQ, tPnC_T, tPnT_S, PnC_T, Skel_T)
                PnC.AddRange(PnC_T)
                Skel.AddRange(Skel_T)
                ' Hand the newest ring and centre on to the next corner.
                tPnC_T = Skel(Skel.Count - 1)
                tPnT_S = PnC(PnC.Count - 1)
                tFreeQ = 1
            Next

            Dim tPn_E, tPnC_E As New List(Of Vector3d)
            Dim tvec_E As Vector3d
            ' A start ring at Pnt(0) is made by moving the first corner ring by Pnt(0) - PnC(0),
            ' so it keeps that ring's orientation; this branch needs nPnt of at least 3, since
            ' otherwise PnC is still empty here.
            tvec_E = Vector3d.Subtract(Pnt(0), PnC(0))
            tPn_E.Clear()
            Dim iPt As Integer
            For iPt = 0 To Skel(0).Count - 1
                tPn_E.Add(Vector3d.Add(Skel(0)(iPt), tvec_E))
            Next
            ' Inserting at index 0 in both lists keeps Skel and PnC aligned.
            Skel.Insert(0, tPn_E)
            PnC.Insert(0, Pnt(0))
            ' After the insert, PnC's last entry is still the last corner centre, so the end ring
            ' is that corner ring moved onto Pnt(nPnt - 1).
            tvec_E = Vector3d.Subtract(Pnt(nPnt - 1), PnC(PnC.Count - 1))
            tPnC_E.Clear()
            For iPt = 0 To Skel(Skel.Count - 1).Count - 1
                tPnC_E.Add(Vector3d.Add(Skel(Skel.Count - 1)(iPt), tvec_E))
            Next
            Skel.Add(tPnC_E)
            PnC.Add(Pnt(nPnt - 1))

        End If

        Dim j1, j2 As Integer
        face_p.Clear()
        face_v.Clear()


        ' Each neighbouring ring pair j1, j1+1 is joined by two triangles per ring segment, so
        ' ring j1+1 needs at least as many points as ring j1. Normals run from each vertex's own
        ' ring centre out to the vertex, which shades the tube smoothly. Two points with CirNum 24
        ' give 48 side triangles.
        For j1 = 0 To PnC.Count - 2
            For j2 = 0 To Skel(j1).Count - 2
                face_p.Add(Skel(j1 + 0)(j2))
                face_p.Add(Skel(j1 + 1)(j2 + 1))
                face_p.Add(Skel(j1 + 1)(j2))

                face_p.Add(Skel(j1 + 0)(j2))
                face_p.Add(Skel(j1 + 0)(j2 + 1))
                face_p.Add(Skel(j1 + 1)(j2 + 1))

                face_v.Add(New Vector3d(Vector3d.Subtract(Skel(j1 + 0)(j2 + 0), PnC(j1 + 0)).Normalized))
                face_v.Add(New Vector3d(Vector3d.Subtract(Skel(j1 + 1)(j2 + 1), PnC(j1 + 1)).Normalized))
                face_v.Add(New Vector3d(Vector3d.Subtract(Skel(j1 + 1)(j2 + 0), PnC(j1 + 1)).Normalized))

                face_v.Add(New Vector3d(Vector3d.Subtract(Skel(j1 + 0)(j2 + 0), PnC(j1 + 0)).Normalized))
                face_v.Add(New Vector3d(Vector3d.Subtract(Skel(j1 + 0)(j2 + 1), PnC(j1 + 0)).Normalized))
                face_v.Add(New Vector3d(Vector3d.Subtract(Skel(j1 + 1)(j2 + 1), PnC(j1 + 1)).Normalized))
            Next j2
        Next j1

        '最初の面
        Dim TstV1 As Vector3d
        ' The start cap is a fan around PnC(0) with one flat normal pointing from the second
        ' centre to the first, away from the tube.
        TstV1 = New Vector3d(Vector3d.Subtract(PnC(0), PnC(1)).Normalized())
        For j = 0 To Skel(0).Count - 2
            face_p.Add(PnC(0))
            face_p.Add(Skel(0)(j + 1))
            face_p.Add(Skel(0)(j))
            face_v.Add(New Vector3d(TstV1))
            face_v.Add(New Vector3d(TstV1))
            face_v.Add(New Vector3d(TstV1))
        Next j
        '最後の面
        Dim TstV2 As Vector3d
        ' PnC(Skel.Count - 1) is the last centre because both lists have equal length. This fan
        ' winds opposite to the start cap, as its normal is opposite. Two points with CirNum 24
        ' end with 96 triangles, 288 face_p entries.
        TstV2 = New Vector3d(Vector3d.Subtract(PnC(PnC.Count - 1), PnC(PnC.Count - 2)).Normalized())
        For j = 0 To Skel(Skel.Count - 1).Count - 2
            face_p.Add(PnC(Skel.Count - 1))
            face_p.Add(Skel(Skel.Count - 1)(j))
            face_p.Add(Skel(Skel.Count - 1)(j + 1))

            face_v.Add(New Vector3d(TstV2))
            face_v.Add(New Vector3d(TstV2))
            face_v.Add(New Vector3d(TstV2))
        Next j

        '稜　線
        face_l.Clear()
        ' For each ring segment, face_l gets the ring edge and the line to the same index on the
        ' next ring. The last ring's own edges are added by the loop after this one, since this
        ' loop never reaches that ring.
        For j1 = 0 To PnC.Count - 2
            For j = 0 To Skel(j1).Count - 2
                face_l.Add(Skel(j1 + 0)(j))
                face_l.Add(Skel(j1 + 0)(j + 1))
                face_l.Add(Skel(j1 + 0)(j))
                face_l.Add(Skel(j1 + 1)(j))
            Next j
        Next j1
        For j = 0 To Skel(PnC.Count - 1).Count - 2
            face_l.Add(Skel(PnC.Count - 1)(j))
            face_l.Add(Skel(PnC.Count - 1)(j + 1))
        Next


    End Sub

    ''' <summary>
    ''' Sums, over every triangle in face_p, the cal_tetrahedron value for the tetrahedron it forms
    ''' with the origin. Each cal_tetrahedron_G point is weighted by that value, so g ends as the
    ''' weighted average.
    ''' </summary>
    Public Overrides Sub CalVolume()
        Dim copyG As New Vector3d
        Dim Ntetra As Double
        Ntetra = 0

        '四面体座標の推定'
        vol = 0
        g = New Vector3d(0, 0, 0)

        Dim ip As Double
        ' ip is a Double: face_p.Count / 3 is floating division and ip*3 is converted to an
        ' Integer index when the list is read.
        For ip = 0 To face_p.Count / 3 - 1
            '四面体の体積'
            Ntetra = CalTool3D.cal_tetrahedron(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            vol += Ntetra
            copyG = CalTool3D.cal_tetrahedron_G(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            copyG = copyG * Ntetra
            g += copyG
        Next
        ' A zero vol makes this division give infinities or NaN rather than raise an error.
        g = g / vol


    End Sub

End Class

''' <summary>
''' A tetrahedron on Pnt(0..3), by default the origin and the three unit axis points.
''' </summary>
Public Class CPyramid3
    Inherits ElementInfo
    ''' <summary>
    ''' Pnt(8) allocates nine elements, 0 to 8; this class reads 0 to 3. Vector3d is a structure, so
    ''' each element exists and its fields can be set directly.
    ''' </summary>
    Public Pnt(8) As Vector3d
    Public nPnt As Integer

    Sub New()
        MyBase.New
        '断面座標 
        Pnt(0).X = 0 : Pnt(0).Y = 0 : Pnt(0).Z = 0
        Pnt(1).X = 0 : Pnt(1).Y = 1 : Pnt(1).Z = 0
        Pnt(2).X = 1 : Pnt(2).Y = 0 : Pnt(2).Z = 0
        Pnt(3).X = 0 : Pnt(3).Y = 0 : Pnt(3).Z = 1
        '稜線点 
        nPnt = 4
        'ＩＦＣ体積
        LayerNo = 0
        cR = 255
        cG = 255
        cB = 255
        cA = 1
        face_p = New List(Of Vector3d)
        face_v = New List(Of Vector3d)
        face_p.Clear()
        face_v.Clear()
    End Sub

    Public Overrides Sub MakeFace()
        ' Four triangles, one per face; for the default points each normal computed below points
        ' away from the solid.
        face_p.Clear()
        face_p.Add(New Vector3d(Pnt(0)))
        face_p.Add(New Vector3d(Pnt(1)))
        face_p.Add(New Vector3d(Pnt(2)))
        face_p.Add(New Vector3d(Pnt(0)))
        face_p.Add(New Vector3d(Pnt(2)))
        face_p.Add(New Vector3d(Pnt(3)))
        face_p.Add(New Vector3d(Pnt(1)))
        face_p.Add(New Vector3d(Pnt(0)))
        face_p.Add(New Vector3d(Pnt(3)))
        face_p.Add(New Vector3d(Pnt(2)))
        face_p.Add(New Vector3d(Pnt(1)))
        face_p.Add(New Vector3d(Pnt(3)))
        '面法線
        Dim VecN, Vec1, Vec2 As Vector3d
        face_v.Clear()
        Dim j As Double
        ' Each normal is (p1 - p0) x (p2 - p1), normalised and repeated for all three vertices,
        ' giving flat shading; for the default points triangle (0,1,2) yields (0,0,-1).
        For j = 0 To face_p.Count / 3 - 1
            Vec1 = face_p(j * 3 + 1) - face_p(j * 3 + 0)
            Vec2 = face_p(j * 3 + 2) - face_p(j * 3 + 1)
            VecN = Vector3d.Cross(Vec1, Vec2)
            VecN.Normalize()
            face_v.Add(New Vector3d(VecN))
            face_v.Add(New Vector3d(VecN))
            face_v.Add(New Vector3d(VecN))
        Next j
        ' The six edges as point pairs: the 0-1-2 triangle, then each of those points to Pnt(3).
        face_l.Clear()
        'Lines
        face_l.Add(New Vector3d(Pnt(0)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(0)))

        face_l.Add(New Vector3d(Pnt(0)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(3)))
    End Sub

    ''' <summary>
    ''' Same origin-apex tetrahedron sum as CSweptD.CalVolume, over the four triangles made by
    ''' MakeFace.
    ''' </summary>
    Public Overrides Sub CalVolume()
        Dim Ntetra As Double
        Ntetra = 0
        '四面体座標の推定'
        vol = 0
        g = New Vector3d(0, 0, 0)
        Dim ip As Double
        For ip = 0 To face_p.Count / 3 - 1
            '四面体の体積'
            Ntetra = CalTool3D.cal_tetrahedron(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            vol += Ntetra
            Dim copyG As Vector3d
            copyG = CalTool3D.cal_tetrahedron_G(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            copyG = copyG * Ntetra
            g += copyG
        Next
        g = g / vol
    End Sub
End Class

''' <summary>
''' A pyramid with the four-point base Pnt(0..3) and apex Pnt(4).
''' </summary>
Public Class CPyramid4
    Inherits ElementInfo
    Public Pnt(8) As Vector3d
    Public nPnt As Integer

    Sub New()
        MyBase.New
        '断面座標 
        Pnt(0).X = 1 : Pnt(0).Y = 0 : Pnt(0).Z = 0
        Pnt(1).X = 0 : Pnt(1).Y = 1 : Pnt(1).Z = 0
        Pnt(2).X = 0 : Pnt(2).Y = 1 : Pnt(2).Z = 1
        Pnt(3).X = 1 : Pnt(3).Y = 0 : Pnt(3).Z = 1
        Pnt(4).X = 1 : Pnt(4).Y = 1 : Pnt(4).Z = 0
        '稜線点 
        nPnt = 5
        'ＩＦＣ体積
        LayerNo = 0
        cR = 255
        cG = 255
        cB = 255
        cA = 1
        face_p = New List(Of Vector3d)
        face_v = New List(Of Vector3d)
        face_p.Clear()
        face_v.Clear()
    End Sub

    Public Overrides Sub MakeFace()
        ' The base is split along the diagonal 0-2 into two triangles, then each base edge forms a
        ' triangle with the apex: six triangles, 18 entries.
        face_p.Clear()
        face_p.Add(New Vector3d(Pnt(0)))
        face_p.Add(New Vector3d(Pnt(1)))
        face_p.Add(New Vector3d(Pnt(2)))
        face_p.Add(New Vector3d(Pnt(0)))
        face_p.Add(New Vector3d(Pnt(2)))
        face_p.Add(New Vector3d(Pnt(3)))
        face_p.Add(New Vector3d(Pnt(0)))
        face_p.Add(New Vector3d(Pnt(4)))
        face_p.Add(New Vector3d(Pnt(1)))
        face_p.Add(New Vector3d(Pnt(1)))
        face_p.Add(New Vector3d(Pnt(4)))
        face_p.Add(New Vector3d(Pnt(2)))
        face_p.Add(New Vector3d(Pnt(2)))
        face_p.Add(New Vector3d(Pnt(4)))
        face_p.Add(New Vector3d(Pnt(3)))
        face_p.Add(New Vector3d(Pnt(3)))
        face_p.Add(New Vector3d(Pnt(4)))
        face_p.Add(New Vector3d(Pnt(0)))
        '面法線
        Dim VecN, Vec1, Vec2 As Vector3d
        face_v.Clear()
        Dim j As Double
        ' Normal per triangle as in CPyramid3; for the default points the first base triangle
        ' gives (1,1,0)/√2, about (0.707, 0.707, 0).
        For j = 0 To face_p.Count / 3 - 1
            Vec1 = face_p(j * 3 + 1) - face_p(j * 3 + 0)
            Vec2 = face_p(j * 3 + 2) - face_p(j * 3 + 1)
            VecN = Vector3d.Cross(Vec1, Vec2)
            VecN.Normalize()
            face_v.Add(New Vector3d(VecN))
            face_v.Add(New Vector3d(VecN))
            face_v.Add(New Vector3d(VecN))
        Next j
        ' Eight edges: the four base sides, then each base point to the apex.
        face_l.Clear()
        'Lines
        face_l.Add(New Vector3d(Pnt(0)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(0)))

        face_l.Add(New Vector3d(Pnt(0)))
        face_l.Add(New Vector3d(Pnt(4)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(4)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(4)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(4)))
    End Sub

    ''' <summary>
    ''' Same origin-apex tetrahedron sum as CSweptD.CalVolume, over the six triangles made by
    ''' MakeFace.
    ''' </summary>
    Public Overrides Sub CalVolume()
        Dim Ntetra As Double
        Ntetra = 0
        '四面体座標の推定'
        vol = 0
        g = New Vector3d(0, 0, 0)
        Dim ip As Double
        For ip = 0 To face_p.Count / 3 - 1
            '四面体の体積'
            Ntetra = CalTool3D.cal_tetrahedron(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            vol += Ntetra
            Dim copyG As Vector3d
            copyG = CalTool3D.cal_tetrahedron_G(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            copyG = copyG * Ntetra
            g += copyG
        Next
        g = g / vol
    End Sub
End Class

''' <summary>
''' A prism whose top ring is Pnt(0..mPnt-1) and bottom ring Pnt(mPnt..2*mPnt-1); MakeFace handles
''' mPnt of 3 or 4.
''' </summary>
Public Class CPrism34
    Inherits ElementInfo
    Public Pnt(8) As Vector3d
    ''' <summary>
    ''' mPnt is the point count of one ring; the code indexes the bottom ring from mPnt.
    ''' </summary>
    Public nPnt, mPnt As Integer

    Sub New()
        MyBase.New
        '断面座標 
        Pnt(0).X = 0 : Pnt(0).Y = 0 : Pnt(0).Z = 1
        Pnt(1).X = 1 : Pnt(1).Y = 0 : Pnt(1).Z = 1
        Pnt(2).X = 1 : Pnt(2).Y = 1 : Pnt(2).Z = 1
        Pnt(3).X = 0 : Pnt(3).Y = 1 : Pnt(3).Z = 1

        Pnt(4).X = 0 : Pnt(4).Y = 0 : Pnt(4).Z = 0
        Pnt(5).X = 1 : Pnt(5).Y = 0 : Pnt(5).Z = 0
        Pnt(6).X = 1 : Pnt(6).Y = 1 : Pnt(6).Z = 0
        Pnt(7).X = 0 : Pnt(7).Y = 1 : Pnt(7).Z = 0
        '稜線点 
        nPnt = 8
        mPnt = 4

        'ＩＦＣ体積
        LayerNo = 0
        cR = 255
        cG = 255
        cB = 255
        cA = 1
        face_p = New List(Of Vector3d)
        face_v = New List(Of Vector3d)
        face_p.Clear()
        face_v.Clear()

    End Sub

    Public Overrides Sub MakeFace()
        face_p.Clear()
        ' Top cap: (0,1,2), plus (0,2,3) when mPnt is 4; for the default cube its normal is
        ' (0,0,1).
        face_p.Add(New Vector3d(Pnt(0)))
        face_p.Add(New Vector3d(Pnt(1)))
        face_p.Add(New Vector3d(Pnt(2)))

        If mPnt = 4 Then
            face_p.Add(New Vector3d(Pnt(0)))
            face_p.Add(New Vector3d(Pnt(2)))
            face_p.Add(New Vector3d(Pnt(3)))
        End If

        Dim i, i2, i3, i4 As Integer
        ' For each top index i, i2 is the bottom point below it, i3 and i4 the next top and bottom
        ' points, wrapping to 0 and mPnt after the last. With mPnt 4 and i 3 that gives i2 7, i3
        ' 0, i4 4, so triangles (3,7,4) and (3,4,0).
        For i = 0 To mPnt - 1
            i2 = i + mPnt
            If i < mPnt - 1 Then
                i3 = i + 1
                i4 = i2 + 1
            Else
                i3 = 0
                i4 = mPnt
            End If
            face_p.Add(New Vector3d(Pnt(i)))
            face_p.Add(New Vector3d(Pnt(i2)))
            face_p.Add(New Vector3d(Pnt(i4)))
            face_p.Add(New Vector3d(Pnt(i)))
            face_p.Add(New Vector3d(Pnt(i4)))
            face_p.Add(New Vector3d(Pnt(i3)))
        Next i

        ' The bottom cap is wound in reverse; for the default cube (4,6,5) gives normal (0,0,-1).
        ' A quad prism totals 12 triangles, a triangular one 8.
        face_p.Add(New Vector3d(Pnt(mPnt)))
        face_p.Add(New Vector3d(Pnt(mPnt + 2)))
        face_p.Add(New Vector3d(Pnt(mPnt + 1)))

        If mPnt = 4 Then
            face_p.Add(New Vector3d(Pnt(4)))
            face_p.Add(New Vector3d(Pnt(7)))
            face_p.Add(New Vector3d(Pnt(6)))
        End If


        '面法線
        Dim VecN, Vec1, Vec2 As Vector3d
        face_v.Clear()
        Dim j As Double
        For j = 0 To face_p.Count / 3 - 1
            Vec1 = face_p(j * 3 + 1) - face_p(j * 3 + 0)
            Vec2 = face_p(j * 3 + 2) - face_p(j * 3 + 1)
            VecN = Vector3d.Cross(Vec1, Vec2)
            VecN.Normalize()
            face_v.Add(New Vector3d(VecN))
            face_v.Add(New Vector3d(VecN))
            face_v.Add(New Vector3d(VecN))
        Next j

        '稜線
        face_l.Clear()
        ' Triangular prism: three top, three bottom and three vertical edges, then Return skips
        ' the quad list.
        If mPnt = 3 Then
            face_l.Add(New Vector3d(Pnt(0)))
            face_l.Add(New Vector3d(Pnt(1)))
            face_l.Add(New Vector3d(Pnt(1)))
            face_l.Add(New Vector3d(Pnt(2)))
            face_l.Add(New Vector3d(Pnt(2)))
            face_l.Add(New Vector3d(Pnt(0)))
            face_l.Add(New Vector3d(Pnt(3)))
            face_l.Add(New Vector3d(Pnt(4)))
            face_l.Add(New Vector3d(Pnt(4)))
            face_l.Add(New Vector3d(Pnt(5)))
            face_l.Add(New Vector3d(Pnt(5)))
            face_l.Add(New Vector3d(Pnt(3)))
            face_l.Add(New Vector3d(Pnt(0)))
            face_l.Add(New Vector3d(Pnt(3)))
            face_l.Add(New Vector3d(Pnt(2)))
            face_l.Add(New Vector3d(Pnt(5)))
            face_l.Add(New Vector3d(Pnt(1)))
            face_l.Add(New Vector3d(Pnt(4)))
            Return
        End If
        ' Quad prism: four top edges, four bottom edges, then four verticals joining i to i+4.
        face_l.Add(New Vector3d(Pnt(0)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(0)))

        face_l.Add(New Vector3d(Pnt(4)))
        face_l.Add(New Vector3d(Pnt(5)))
        face_l.Add(New Vector3d(Pnt(5)))
        face_l.Add(New Vector3d(Pnt(6)))
        face_l.Add(New Vector3d(Pnt(6)))
        face_l.Add(New Vector3d(Pnt(7)))
        face_l.Add(New Vector3d(Pnt(7)))
        face_l.Add(New Vector3d(Pnt(4)))

        face_l.Add(New Vector3d(Pnt(0)))
        face_l.Add(New Vector3d(Pnt(4)))
        face_l.Add(New Vector3d(Pnt(1)))
        face_l.Add(New Vector3d(Pnt(5)))
        face_l.Add(New Vector3d(Pnt(2)))
        face_l.Add(New Vector3d(Pnt(6)))
        face_l.Add(New Vector3d(Pnt(3)))
        face_l.Add(New Vector3d(Pnt(7)))

    End Sub

    ''' <summary>
    ''' Same origin-apex tetrahedron sum as CSweptD.CalVolume, over the triangles made by MakeFace.
    ''' </summary>
    Public Overrides Sub CalVolume()
        Dim Ntetra As Double
        Ntetra = 0
        '四面体座標の推定'
        vol = 0
        g = New Vector3d(0, 0, 0)
        Dim ip As Double
        For ip = 0 To face_p.Count / 3 - 1
            '四面体の体積'
            Ntetra = CalTool3D.cal_tetrahedron(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            vol += Ntetra
            Dim copyG As Vector3d
            copyG = CalTool3D.cal_tetrahedron_G(face_p(ip * 3 + 0), face_p(ip * 3 + 1), face_p(ip * 3 + 2), New Vector3d(0, 0, 0))
            copyG = copyG * Ntetra
            g += copyG
        Next
        g = g / vol
    End Sub
End Class
