''' <summary>
''' Models a solid made by sweeping a 3- or 4-point profile in Pnt a distance length along the axis
''' chosen by hk. MakeFace turns it into face_p (three points per triangle), face_v (a matching
''' normal per point) and face_l (line segments as point pairs). CalVolume reads face_p, so MakeFace
''' must run first and again after Pnt, nPnt, length or hk change.
''' </summary>
Public Class CSwept34
    Inherits ElementInfo
    ''' <summary>
    ''' Room for nine profile points, of which only the first nPnt are read. The constructor sets a
    ''' unit square in the Z=0 plane.
    ''' </summary>
    Public Pnt() As OpenTK.Vector3d
    Public nPnt As Integer
    Public length As Double
    Public hk As Houkou
    Public Sub New()
        Pnt = New OpenTK.Vector3d(8) {}
        Pnt(0).X = 0.0 : Pnt(0).Y = 0.0 : Pnt(0).Z = 0.0
        Pnt(1).X = 1.0 : Pnt(1).Y = 0.0 : Pnt(1).Z = 0.0
        Pnt(2).X = 1.0 : Pnt(2).Y = 1.0 : Pnt(2).Z = 0.0
        Pnt(3).X = 0.0 : Pnt(3).Y = 1.0 : Pnt(3).Z = 0.0
        nPnt = 4
        length = 1.0
        hk = Houkou.xy_z
        Me.LayerNo = 0
        Me.cR = 255
        Me.cG = 255
        Me.cB = 255
        Me.cA = 1.0
        face_p = New List(Of OpenTK.Vector3d)
        face_v = New List(Of OpenTK.Vector3d)
        face_p.Clear()
        face_v.Clear()
        Return
    End Sub
    Public Overrides Sub MakeFace()
        ' Vector3d is a structure, so these copies can be shifted without changing Pnt. PntD1 is
        ' the base ring and PntD2 the swept ring.
        Dim PntD1(nPnt) As OpenTK.Vector3d
        Dim PntD2(nPnt) As OpenTK.Vector3d
        For i As Integer = 0 To nPnt - 1
            PntD1(i) = Pnt(i)
        Next
        For i As Integer = 0 To nPnt - 1
            PntD2(i) = Pnt(i)
        Next
        ' xy_z adds length to Z, xz_y adds it to Y, and any other hk adds it to X.
        If hk = Houkou.xy_z Then
            For i As Integer = 0 To nPnt - 1
                PntD2(i).Z += length
            Next
        ElseIf hk = Houkou.xz_y Then
            For i As Integer = 0 To nPnt - 1
                PntD2(i).Y += length
            Next
        Else
            For i As Integer = 0 To nPnt - 1
                PntD2(i).X += length
            Next
        End If
        ' cf chooses the triangle winding. For the default square swept +1 along Z, cf = 1 winds
        ' the bottom cap 0,2,1, whose face_v normal works out to (0,0,-1), and the top cap 0,1,2
        ' to (0,0,1), so both caps face outward. The rule is inverted for the other axes and for a
        ' length under 0.0001.
        Dim cf As Integer
        If hk = Houkou.xy_z Then
            If length < 0.0001 Then
                cf = 0
            Else
                cf = 1
            End If
        Else
            If length < 0.0001 Then
                cf = 1
            Else
                cf = 0
            End If
        End If


        'Down-Front
        face_p.Clear()
        ' Caps use points 0-2, plus triangle 0-2-3 when nPnt is 4, so a quad cap becomes two
        ' triangles.
        If cf = 1 Then
            face_p.Add(New OpenTK.Vector3d(PntD1(0)))
            face_p.Add(New OpenTK.Vector3d(PntD1(2)))
            face_p.Add(New OpenTK.Vector3d(PntD1(1)))
            If nPnt = 4 Then
                face_p.Add(New OpenTK.Vector3d(PntD1(0)))
                face_p.Add(New OpenTK.Vector3d(PntD1(3)))
                face_p.Add(New OpenTK.Vector3d(PntD1(2)))
            End If
        Else
            face_p.Add(New OpenTK.Vector3d(PntD1(0)))
            face_p.Add(New OpenTK.Vector3d(PntD1(1)))
            face_p.Add(New OpenTK.Vector3d(PntD1(2)))
            If nPnt = 4 Then
                face_p.Add(New OpenTK.Vector3d(PntD1(0)))
                face_p.Add(New OpenTK.Vector3d(PntD1(2)))
                face_p.Add(New OpenTK.Vector3d(PntD1(3)))
            End If
        End If

        'Top-Front
        If cf = 1 Then
            face_p.Add(New OpenTK.Vector3d(PntD2(0)))
            face_p.Add(New OpenTK.Vector3d(PntD2(1)))
            face_p.Add(New OpenTK.Vector3d(PntD2(2)))
            If nPnt = 4 Then
                face_p.Add(New OpenTK.Vector3d(PntD2(0)))
                face_p.Add(New OpenTK.Vector3d(PntD2(2)))
                face_p.Add(New OpenTK.Vector3d(PntD2(3)))
            End If
        Else
            face_p.Add(New OpenTK.Vector3d(PntD2(0)))
            face_p.Add(New OpenTK.Vector3d(PntD2(2)))
            face_p.Add(New OpenTK.Vector3d(PntD2(1)))
            If nPnt = 4 Then
                face_p.Add(New OpenTK.Vector3d(PntD2(0)))
                face_p.Add(New OpenTK.Vector3d(PntD2(3)))
                face_p.Add(New OpenTK.Vector3d(PntD2(2)))
            End If
        End If

        ' Each profile edge from i to ip, wrapping to 0 after the last point, adds a side quad as
        ' two triangles. The default square gives 4 cap and 8 side triangles, which is 36 face_p
        ' points.
        For i As Integer = 0 To nPnt - 1
            Dim ip As Integer = i + 1
            If i = nPnt - 1 Then
                ip = 0
            End If
            If cf = 1 Then
                face_p.Add(New OpenTK.Vector3d(PntD1(i)))
                face_p.Add(New OpenTK.Vector3d(PntD1(ip)))
                face_p.Add(New OpenTK.Vector3d(PntD2(i)))
                face_p.Add(New OpenTK.Vector3d(PntD1(ip)))
                face_p.Add(New OpenTK.Vector3d(PntD2(ip)))
                face_p.Add(New OpenTK.Vector3d(PntD2(i)))
            Else
                face_p.Add(New OpenTK.Vector3d(PntD1(i)))
                face_p.Add(New OpenTK.Vector3d(PntD2(i)))
                face_p.Add(New OpenTK.Vector3d(PntD1(ip)))
                face_p.Add(New OpenTK.Vector3d(PntD1(ip)))
                face_p.Add(New OpenTK.Vector3d(PntD2(i)))
                face_p.Add(New OpenTK.Vector3d(PntD2(ip)))
            End If
        Next

        face_v.Clear()
        ' One flat normal per triangle, repeated three times so that face_v lines up with face_p
        ' index for index.
        For i As Integer = 0 To face_p.Count / 3 - 1
            Dim v01 As OpenTK.Vector3d = face_p(i * 3 + 1) - face_p(i * 3 + 0)
            Dim v12 As OpenTK.Vector3d = face_p(i * 3 + 2) - face_p(i * 3 + 1)
            Dim v As OpenTK.Vector3d = OpenTK.Vector3d.Cross(v01, v12)
            v.Normalize()
            face_v.Add(New OpenTK.Vector3d(v))
            face_v.Add(New OpenTK.Vector3d(v))
            face_v.Add(New OpenTK.Vector3d(v))
        Next

        '側線
        face_l.Clear()
        ' Segments are added as point pairs: the base ring edges, the nPnt swept edges, then the
        ' top ring edges. That makes 3 * nPnt segments in all, or 24 points for the square.
        For i As Integer = 0 To nPnt - 2
            face_l.Add(PntD1(i))
            face_l.Add(PntD1(i + 1))
        Next
        face_l.Add(PntD1(nPnt - 1))
        face_l.Add(PntD1(0))
        For i As Integer = 0 To nPnt - 1
            face_l.Add(PntD1(i))
            face_l.Add(PntD2(i))
        Next
        For i As Integer = 0 To nPnt - 2
            face_l.Add(PntD2(i))
            face_l.Add(PntD2(i + 1))
        Next
        face_l.Add(PntD2(nPnt - 1))
        face_l.Add(PntD2(0))

    End Sub
    ''' <summary>
    ''' Same summation as AsPltParts.CalVolume, for this element alone. Each face_p triangle's
    ''' cal_tetrahedron value against the origin adds to vol and weights that triangle's
    ''' cal_tetrahedron_G point in g.
    ''' </summary>
    Public Overrides Sub CalVolume()
        vol = 0.0
        g = New OpenTK.Vector3d(0.0, 0.0, 0.0)
        '0:Closed polygon
        For i As Double = 0 To face_p.Count / 3 - 1
            Dim v As Double
            Dim gSum As OpenTK.Vector3d
            v = CalTool3D.cal_tetrahedron(face_p(i * 3 + 0), face_p(i * 3 + 1), face_p(i * 3 + 2), New OpenTK.Vector3d(0.0, 0.0, 0.0))
            vol += v
            gSum = CalTool3D.cal_tetrahedron_G(face_p(i * 3 + 0), face_p(i * 3 + 1), face_p(i * 3 + 2), New OpenTK.Vector3d(0.0, 0.0, 0.0))
            gSum *= v
            g += gSum
        Next
        g /= vol
        Return
    End Sub
End Class
