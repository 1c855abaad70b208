' Keeps the ModelView form's cameras and drawing aids in step using OpenTK. One routine rolls the
' main camera about RotationCenter so that the model's Z axis stands upright on screen, turning
' the target, the camera position and the up vector by the same quaternion. Per-layer volume and
' draw-order lists are rebuilt from PltParts. The draw order is then sorted by distance from
' cameraPos. SetViewOrder must run before SortViewOrder, because the sort indexes ViewOrderList by
' the layer count.
Imports OpenTK
Imports OpenTK.Graphics
Imports OpenTK.Graphics.OpenGL
Imports System.Drawing
Imports System.Collections.Generic


Partial Public Class ModelView
    Inherits System.Windows.Forms.Form

    Private Sub OpenTK_UpdatePositionUpward()

        'GLContextのカレント化
        GlControl1.MakeCurrent()

        '現在のビュー行列(ModelView行列)の取得
        Dim modelMatrix As Matrix4d
        GL.GetDouble(GetPName.ModelviewMatrix, modelMatrix)

        'モデル座標のZ軸をスクリーン座標のY軸に重ねる
        If modelMatrix.M13 = 0.0 AndAlso modelMatrix.M23 = 0.0 Then Return
        ' Turns (M13, M23) a quarter turn in the XY plane, giving a direction that is
        ' perpendicular to it.
        Dim screenUp As New Vector3d(-modelMatrix.M23, modelMatrix.M13, 0.0)
        screenUp.Normalize()
        Dim cos As Double = Vector3d.Dot(New Vector3d(modelMatrix.M11, modelMatrix.M21, modelMatrix.M31), screenUp)
        ' Rounding can push the dot product slightly outside [-1, 1], and Math.Acos returns NaN
        ' there, so it is clamped.
        If 1.0 < cos Then cos = 1.0
        If cos < -1.0 Then cos = -1.0
        Dim angle As Double = Math.Acos(cos)

        Dim rotQuat As Quaterniond
        ' The sign of M31 chooses the direction of the turn about the axis (M13, M23, M33).
        If modelMatrix.M31 < 0.0001 Then
            rotQuat = Quaterniond.FromAxisAngle(New Vector3d(modelMatrix.M13, modelMatrix.M23, modelMatrix.M33), angle)
        Else
            rotQuat = Quaterniond.FromAxisAngle(New Vector3d(modelMatrix.M13, modelMatrix.M23, modelMatrix.M33), -angle)
        End If

        'Rotate the view Pos via an axial angle, and obtain the camera position and up vector.

        Dim looktarg As Vector3d = targetPos - RotationCenter
        ' Each point is moved relative to RotationCenter and then shifted back, so the rotation
        ' pivots about that centre and not about the origin.
        Dim newLookTarg As Vector3d = Vector3d.Transform(looktarg, rotQuat)
        targetPos = RotationCenter + newLookTarg

        Dim camerapos0 As Vector3d = cameraPos - RotationCenter
        Dim newCameraPos As Vector3d = Vector3d.Transform(camerapos0, rotQuat)
        cameraPos = RotationCenter + newCameraPos

        cameraUpVec = Vector3d.Transform(cameraUpVec, rotQuat)

        Dim modelLookAt2 As Matrix4d = Matrix4d.LookAt(cameraPos, targetPos, cameraUpVec)

    End Sub

    Private Sub Cal_Volume()

        ' Rebuilt on every call, with one entry per layer in layer order; LayerVolume and
        ' LayerGravity are indexed in parallel with Layer.
        PltVol = New List(Of PartsVolume)

        For i As Integer = 0 To PltParts.Layer.Count - 1

            PltVol.Add(New PartsVolume(PltParts.LayerVolume(i), PltParts.LayerGravity(i).X, PltParts.LayerGravity(i).Y, PltParts.LayerGravity(i).Z, PltParts.Layer(i).Name))

        Next

    End Sub

    Private Sub SetViewOrder()

        ViewOrderList = New List(Of ViewOrder)

        For i As Integer = 0 To PltParts.Layer.Count - 1

            ViewOrderList.Add(New ViewOrder)

            ViewOrderList(i).LN = PltParts.Layer(i).No
            ViewOrderList(i).Gp.X = PltParts.LayerGravity(i).X
            ViewOrderList(i).Gp.Y = PltParts.LayerGravity(i).Y
            ViewOrderList(i).Gp.Z = PltParts.LayerGravity(i).Z
            ' DT holds a distance and stays zero until SortViewOrder fills it in.
            ViewOrderList(i).DT = 0.0R

        Next

    End Sub

    Private Sub SortViewOrder()

        For i As Integer = 0 To PltParts.Layer.Count - 1

            ViewOrderList(i).DT = (cameraPos - ViewOrderList(i).Gp).Length

        Next

        ' Comparing b to a sorts by descending distance, so the farthest layer comes first: DT
        ' values 3 and 7 are ordered 7, 3.
        ViewOrderList.Sort(Function(a, b) b.DT.CompareTo(a.DT))

    End Sub

    Private Sub CreateTexture(ByVal bmp As Bitmap)

        GlControl2.MakeCurrent()

        GL.Enable(EnableCap.Texture2D)

        Dim TextureID As Integer
        GL.GenTextures(1, TextureID)
        ' The ID is recorded in Textures so that the texture can be found again later.
        Textures.Add(TextureID)
        GL.BindTexture(TextureTarget.Texture2D, TextureID)

        ' Format24bppRgb stores each pixel in memory as blue, green, red, which is why the upload
        ' below uses the Bgr format.
        Dim bitmap_data As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.[ReadOnly], Imaging.PixelFormat.Format24bppRgb)

        'テクスチャを設定し、ミッミャマップを自動生成する、必要に応じてGL.GenerateMipmap関数は利用する
        GL.TexImage2D(TextureTarget.Texture2D, 0, PixelInternalFormat.Rgb, bitmap_data.Width, bitmap_data.Height, 0, OpenGL.PixelFormat.Bgr, PixelType.UnsignedByte, bitmap_data.Scan0)
        ' The bits are unlocked only after TexImage2D has read from Scan0.
        bmp.UnlockBits(bitmap_data)
        GL.GenerateMipmap(GenerateMipmapTarget.Texture2D)

    End Sub


    Private Sub ViewCube_cameraPos_init()

        ' The radius is 5√2, about 7.071, and ViewCube_UpdateCameraPosition uses the same
        ' distance.
        Dim radius As Double = 5.0 * Math.Sqrt(2.0)
        ViewCubeTargetPos = New Vector3d(0, 0, 0) '原点座標
        ViewCubeCameraPos = New Vector3d(radius, 0, 0) 'Z軸回りの回転座標
        ViewCubeCameraUpVec = New Vector3d(0, 0, 1) 'カメラ頭上方向ベクトル

        'カメラを射出する角度を指定
        Dim elevation As Double = 15.0 'XY平面からの仰角
        Dim azimuth As Double = 225.0 'XZ平面からの回転角

        '相対視点座標の更新
        Dim relativeCameraPos As New Vector3d
        ' Spherical placement: with elevation 15° and azimuth 225°, X = Y ≈ 7.071·0.966·(−0.707) ≈
        ' −4.83 and Z ≈ 7.071·0.259 ≈ 1.83.
        relativeCameraPos.X = radius * Math.Cos(elevation * Math.PI / 180.0) * Math.Cos(azimuth * Math.PI / 180.0)
        relativeCameraPos.Y = radius * Math.Cos(elevation * Math.PI / 180.0) * Math.Sin(azimuth * Math.PI / 180.0)
        relativeCameraPos.Z = radius * Math.Sin(elevation * Math.PI / 180.0)

        'カメラ座標設定
        ViewCubeCameraPos = ViewCubeTargetPos + relativeCameraPos

    End Sub

    Private Sub ViewCube_UpdateCameraPosition()

        'GLContextのカレント化
        GlControl1.MakeCurrent()

        'ModelView行列の取得
        Dim m(15) As Double
        GL.GetDouble(GetPName.ModelviewMatrix, m)

        ' Matrix elements 2, 6 and 10 are scaled to the view-cube radius, so the cube camera sits
        ' at that distance along this direction.
        ViewCubeCameraPos = Vector3d.Multiply(New Vector3d(m(2), m(6), m(10)), 5.0R * System.Math.Sqrt(2.0R))
        ViewCubeTargetPos.X = 0.0R
        ViewCubeTargetPos.Y = 0.0R
        ViewCubeTargetPos.Z = 0.0R

        ' When cameraNavi is 0 the up vector is held at +Z; otherwise it is taken from matrix
        ' elements 1, 5 and 9.
        If cameraNavi = 0 Then
            ViewCubeCameraUpVec.X = 0.0R
            ViewCubeCameraUpVec.Y = 0.0R
            ViewCubeCameraUpVec.Z = 1.0R
        Else
            ViewCubeCameraUpVec.X = m(1)
            ViewCubeCameraUpVec.Y = m(5)
            ViewCubeCameraUpVec.Z = m(9)
        End If

        ' Repaints GlControl2 so that the view cube shows the new camera.
        GlControl2.Refresh()

    End Sub

End Class
