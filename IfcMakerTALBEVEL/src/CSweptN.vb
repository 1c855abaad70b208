' Builds a triangulated prism by sweeping a closed 2D section in a straight line, then derives the
' prism's volume and centroid from its triangles. MakeFace places the section in a frame chosen by
' hk and shifts it by Location. It then copies the section Length along the frame's extrusion axis
' and fills three lists: face_p with cap and side triangles, face_v with one flat normal per
' vertex, and face_l with outline segments as point pairs. CalVolume reads only face_p, so
' MakeFace must run again after Pnt, nPnt, Location, Length or hk change.
Imports OpenTK
Public Class CSweptN
    Inherits ElementInfo
    Public Pnt As New List(Of Vector3d) '2次元断面データ
    ''' <summary>
    ''' Must equal the number of points in Pnt that MakeFace reads.
    ''' </summary>
    Public nPnt As Integer '2次元断面点数

    Public Location As Vector3d '位置ベクトル
    Public Length As Double '押出し長さ
    Public hk As Houkou '押出し方向指定
    ''' <summary>
    ''' Defaults are a unit-length sweep in the xy_z frame at the origin, on layer 0, white with
    ''' alpha 1.
    ''' </summary>
    Sub New()
        Pnt.Clear()
        nPnt = 0
        Location = New Vector3d(0, 0, 0)
        Length = 1
        hk = Houkou.xy_z
        Me.LayerNo = 0
        Me.cR = 255
        Me.cG = 255
        Me.cB = 255
        Me.cA = 1.0
        face_p = New List(Of Vector3d)
        face_v = New List(Of Vector3d)
        face_p.Clear()
        face_v.Clear()
    End Sub
    ''' <summary>面定義データの作成　材軸方向変換後</summary>
    Public Overrides Sub MakeFace()
        ' GXu is where section x goes and GXw is where section z goes; GYw is derived from them,
        ' and GXv is the extrusion direction in section coordinates.
        Dim GXu, GXv, GXw, GYw As New Vector3d
        If hk = Houkou.xy_z Then
            GXw = New Vector3d(0, 0, 1) : GXu = New Vector3d(1, 0, 0) : GXv = New Vector3d(0, 0, 1)
        ElseIf hk = Houkou.xz_y Then
            GXw = New Vector3d(0, -1, 0) : GXu = New Vector3d(1, 0, 0) : GXv = New Vector3d(0, 0, -1)
        ElseIf hk = Houkou.yz_x Then
            GXw = New Vector3d(1, 0, 0) : GXu = New Vector3d(0, 1, 0) : GXv = New Vector3d(0, 0, 1)
        ElseIf hk = Houkou.yx_z Then
            GXw = New Vector3d(0, 0, -1) : GXu = New Vector3d(-1, 0, 0) : GXv = New Vector3d(0, 0, -1)
        ElseIf hk = Houkou.zx_y Then
            GXw = New Vector3d(0, 1, 0) : GXu = New Vector3d(-1, 0, 0) : GXv = New Vector3d(0, 0, 1)
        ElseIf hk = Houkou.zy_x Then
            GXw = New Vector3d(-1, 0, 0) : GXu = New Vector3d(0, -1, 0) : GXv = New Vector3d(0, 0, -1)
        End If
        ' For xy_z, cross((0,0,1),(1,0,0)) = (0,1,0), so section x, y, z land on world X, Y, Z
        ' unchanged.
        GYw = Vector3d.Cross(GXw, GXu)
        ' VB array bounds are upper indices, so these arrays have nPnt+1 slots, of which only 0 to
        ' nPnt-1 are filled.
        Dim xt(nPnt) As Double, yt(nPnt) As Double, zt(nPnt) As Double
        For i = 0 To nPnt - 1
            xt(i) = Pnt(i).X : yt(i) = Pnt(i).Y : zt(i) = Pnt(i).Z
        Next

        Dim nst(nPnt) As Integer, nen(nPnt) As Integer
        Dim nrtn(nPnt) As Integer

        ' A simple polygon of n points splits into n-2 triangles; below, the i-th entries of nst,
        ' nen and nrtn are used as the corners of triangle i.
        Dim nTri As Integer = nPnt - 2
        ' Faces are rebuilt only when jrtrng returns 0; on any other result, face_p, face_v and
        ' face_l keep their earlier contents.
        If CalTool.jrtrng(xt, yt, nPnt, nst, nen, nrtn, nTri) = 0 Then
            Dim p(nPnt) As Vector3d
            For i = 0 To nPnt - 1
                p(i).X = xt(i) * GXu.X + yt(i) * GYw.X + zt(i) * GXw.X + Location.X
                p(i).Y = xt(i) * GXu.Y + yt(i) * GYw.Y + zt(i) * GXw.Y + Location.Y
                p(i).Z = xt(i) * GXu.Z + yt(i) * GYw.Z + zt(i) * GXw.Z + Location.Z
            Next

            Dim v(nPnt) As Vector3d
            Dim vx As New Vector3d
            ' The extrusion vector goes through the same frame as the points; for xz_y,
            ' GXv=(0,0,-1) with GXw=(0,-1,0) gives (0,1,0), so the copy is shifted +Y by Length.
            vx.X = GXv.X * GXu.X + GXv.Y * GYw.X + GXv.Z * GXw.X
            vx.Y = GXv.X * GXu.Y + GXv.Y * GYw.Y + GXv.Z * GXw.Y
            vx.Z = GXv.X * GXu.Z + GXv.Y * GYw.Z + GXv.Z * GXw.Z
            For i = 0 To nPnt - 1
                v(i).X = p(i).X + vx.X * Length
                v(i).Y = p(i).Y + vx.Y * Length
                v(i).Z = p(i).Z + vx.Z * Length
            Next

            Dim nsokono As Integer
            face_p.Clear()
            ' Picks the triangle winding: with Length above 0.0001, xz_y, yx_z and zy_x take
            ' branch 0 and the other frames take branch 1, while a smaller or negative Length
            ' swaps the choice, so the winding flips with the sweep direction.
            If hk = Houkou.xz_y Or hk = Houkou.yx_z Or hk = Houkou.zy_x Then
                If Length > 0.0001 Then
                    nsokono = 0
                Else
                    nsokono = 1
                End If
            Else
                If Length > 0.0001 Then
                    nsokono = 1
                Else
                    nsokono = 0
                End If
            End If
            ' Each branch emits the start cap, then the end cap in opposite order, then two
            ' triangles per section edge from i to na, where na wraps to 0 after the last point; a
            ' 4-point section with nTri=2 gives 2+2+8 = 12 triangles, or 36 vertices.
            If nsokono = 0 Then
                For i = 0 To nTri - 1
                    face_p.Add(New Vector3d(p(nst(i))))
                    face_p.Add(New Vector3d(p(nen(i))))
                    face_p.Add(New Vector3d(p(nrtn(i))))
                Next
                For i = 0 To nTri - 1
                    face_p.Add(New Vector3d(v(nst(i))))
                    face_p.Add(New Vector3d(v(nrtn(i))))
                    face_p.Add(New Vector3d(v(nen(i))))
                Next
                Dim na As Integer
                For i = 0 To nPnt - 1
                    na = i + 1 : If na >= nPnt Then na = 0
                    face_p.Add(New Vector3d(p(i).X, p(i).Y, p(i).Z))
                    face_p.Add(New Vector3d(v(i).X, v(i).Y, v(i).Z))
                    face_p.Add(New Vector3d(v(na).X, v(na).Y, v(na).Z))

                    face_p.Add(New Vector3d(v(na).X, v(na).Y, v(na).Z))
                    face_p.Add(New Vector3d(p(na).X, p(na).Y, p(na).Z))
                    face_p.Add(New Vector3d(p(i).X, p(i).Y, p(i).Z))
                Next
            Else
                For i = 0 To nTri - 1
                    face_p.Add(New Vector3d(p(nst(i))))
                    face_p.Add(New Vector3d(p(nrtn(i))))
                    face_p.Add(New Vector3d(p(nen(i))))
                Next
                For i = 0 To nTri - 1
                    face_p.Add(New Vector3d(v(nst(i))))
                    face_p.Add(New Vector3d(v(nen(i))))
                    face_p.Add(New Vector3d(v(nrtn(i))))
                Next
                Dim na As Integer
                For i = 0 To nPnt - 1
                    na = i + 1 : If na >= nPnt Then na = 0
                    face_p.Add(New Vector3d(p(i).X, p(i).Y, p(i).Z))
                    face_p.Add(New Vector3d(v(na).X, v(na).Y, v(na).Z))
                    face_p.Add(New Vector3d(v(i).X, v(i).Y, v(i).Z))

                    face_p.Add(New Vector3d(v(na).X, v(na).Y, v(na).Z))
                    face_p.Add(New Vector3d(p(i).X, p(i).Y, p(i).Z))
                    face_p.Add(New Vector3d(p(na).X, p(na).Y, p(na).Z))
                Next
            End If

            'normal vector of each face
            face_v.Clear()
            Dim vecA, vecB, vecC As Vector3d
            ' The normal comes from the cross product of the triangle's first two edges, so it
            ' follows the winding chosen above; all three vertices share it for flat shading.
            For i = 0 To face_p.Count / 3 - 1
                vecA = face_p(i * 3 + 1) - face_p(i * 3 + 0)
                vecB = face_p(i * 3 + 2) - face_p(i * 3 + 1)
                vecC = Vector3d.Cross(vecA, vecB)
                vecC.Normalize()
                face_v.Add(New Vector3d(vecC))
                face_v.Add(New Vector3d(vecC))
                face_v.Add(New Vector3d(vecC))
            Next

            ' Segments are stored as point pairs: nPnt for the start outline, nPnt for the end
            ' outline and nPnt lengthwise edges, 6*nPnt points in all.
            face_l.Clear()
            For i = 0 To nPnt - 2
                face_l.Add(New Vector3d(p(i).X, p(i).Y, p(i).Z))
                face_l.Add(New Vector3d(p(i + 1).X, p(i + 1).Y, p(i + 1).Z))
            Next
            face_l.Add(New Vector3d(p(nPnt - 1).X, p(nPnt - 1).Y, p(nPnt - 1).Z))
            face_l.Add(New Vector3d(p(0).X, p(0).Y, p(0).Z))
            For i = 0 To nPnt - 2
                face_l.Add(New Vector3d(v(i).X, v(i).Y, v(i).Z))
                face_l.Add(New Vector3d(v(i + 1).X, v(i + 1).Y, v(i + 1).Z))
            Next
            face_l.Add(New Vector3d(v(nPnt - 1).X, v(nPnt - 1).Y, v(nPnt - 1).Z))
            face_l.Add(New Vector3d(v(0).X, v(0).Y, v(0).Z))
            For i = 0 To nPnt - 1
                face_l.Add(New Vector3d(p(i).X, p(i).Y, p(i).Z))
                face_l.Add(New Vector3d(v(i).X, v(i).Y, v(i).Z))
            Next

        End If

    End Sub
    ''' <summary>容積と重心位置座標の計算</summary>
    Public Overrides Sub CalVolume()
        ' Each triangle of face_p forms a tetrahedron with the origin; summing their volumes, and
        ' weighting each tetrahedron's centroid by its volume, gives the solid's volume and
        ' centroid. This relies on face_p being the closed, consistently wound surface built by
        ' MakeFace.
        Dim g1 As New Vector3d, vol2 As Double = 0.0
        vol = 0.0
        g = New Vector3d(0, 0, 0)
        For i = 0 To face_p.Count / 3 - 1
            vol2 = CalTool3D.cal_tetrahedron(face_p(i * 3 + 0), face_p(i * 3 + 1), face_p(i * 3 + 2), New Vector3d(0, 0, 0))
            vol += vol2
            g1 = CalTool3D.cal_tetrahedron_G(face_p(i * 3 + 0), face_p(i * 3 + 1), face_p(i * 3 + 2), New Vector3d(0, 0, 0))
            g1 *= vol2
            g += g1
        Next
        ' When face_p is empty, vol stays 0 and this division is by zero.
        g /= vol
    End Sub

End Class
