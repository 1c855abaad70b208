Imports OpenTK
Imports OpenTK.Graphics
Imports OpenTK.Graphics.OpenGL

Partial Public Class ModelView
    Inherits System.Windows.Forms.Form

#Region "PolygonVbo"
    ''' <summary>
    ''' The view is shown (and painted) before the first ViewInit, so the buffers are made here,
    ''' empty, for the parts list New sets up.
    ''' </summary>
    Private Sub GlControl1_LoadVbo(sender As Object, e As EventArgs) Handles GlControl1.Load
        SetVboData()
    End Sub

    ''' <summary>
    ''' Builds the polygon and outline buffers from the parts, grouped by layer in PltParts.Layer
    ''' order. Layer start and count are in vertices, as GL.DrawArrays takes them; the buffers are
    ''' re-specified on every call, so an earlier model leaves nothing behind.
    ''' </summary>
    Private Sub SetVboData()
        GlControl1.MakeCurrent()

        Dim nLayer As Integer = PltParts.Layer.Count
        Dim nPnt As Integer = 0
        Dim nLine As Integer = 0
        For i As Integer = 0 To PltParts.Item.Count - 1
            nPnt += PltParts.Item(i).face_p.Count
            nLine += PltParts.Item(i).face_l.Count
        Next

        ReDim Vbo_PolygonVertexArray(nPnt - 1)
        ReDim Vbo_PolygonNormalArray(nPnt - 1)
        ReDim Vbo_PolygonColourArray(nPnt - 1)
        ReDim Vbo_PolygonColourArrayBackup(nPnt - 1)
        ReDim Vbo_PolygonItemIndex(nPnt - 1)
        ReDim Vbo_PolygonLayerStIdx(nLayer - 1)
        ReDim Vbo_PolygonLayerCount(nLayer - 1)
        ReDim Vbo_OutLineVertexArray(nLine - 1)
        ReDim Vbo_OutLineLayerStIdx(nLayer - 1)
        ReDim Vbo_OutLineLayerCount(nLayer - 1)

        Dim ip As Integer = 0
        Dim il As Integer = 0
        For ly As Integer = 0 To nLayer - 1
            Vbo_PolygonLayerStIdx(ly) = ip
            Vbo_OutLineLayerStIdx(ly) = il
            ' Item.LayerNo is the 1-based position in Layer.
            For i As Integer = 0 To PltParts.Item.Count - 1
                Dim itm As ElementInfo = PltParts.Item(i)
                If itm.LayerNo - 1 <> ly Then Continue For
                For k As Integer = 0 To itm.face_p.Count - 1
                    Vbo_PolygonVertexArray(ip) = itm.face_p(k)
                    Vbo_PolygonNormalArray(ip) = itm.face_v(k)
                    Vbo_PolygonColourArray(ip) = New Color4(itm.cRf, itm.cGf, itm.cBf, CSng(itm.cA))
                    Vbo_PolygonColourArrayBackup(ip) = Vbo_PolygonColourArray(ip)
                    Vbo_PolygonItemIndex(ip) = i
                    ip += 1
                Next
                For k As Integer = 0 To itm.face_l.Count - 1
                    Vbo_OutLineVertexArray(il) = itm.face_l(k)
                    il += 1
                Next
            Next
            Vbo_PolygonLayerCount(ly) = ip - Vbo_PolygonLayerStIdx(ly)
            Vbo_OutLineLayerCount(ly) = il - Vbo_OutLineLayerStIdx(ly)
        Next

        Vbo_PolygonPntCount = ip
        ' Counted in triangles: DrawVboArray uploads AllCount * 3 colours.
        Vbo_PolygonAllCount = ip \ 3
        Vbo_OutLineAllCount = il

        If Vbo_PolygonID(0) = 0 Then
            GL.GenBuffers(3, Vbo_PolygonID)
        End If
        If Vbo_OutLineId = 0 Then
            GL.GenBuffers(1, Vbo_OutLineId)
        End If

        ' Vector3d is 3 doubles (24 bytes) and Color4 is 4 singles (16 bytes).
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(0))
        GL.BufferData(BufferTarget.ArrayBuffer, New IntPtr(ip * 24), Vbo_PolygonVertexArray, BufferUsageHint.StaticDraw)
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(1))
        GL.BufferData(BufferTarget.ArrayBuffer, New IntPtr(ip * 24), Vbo_PolygonNormalArray, BufferUsageHint.StaticDraw)
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(2))
        GL.BufferData(BufferTarget.ArrayBuffer, New IntPtr(ip * 16), Vbo_PolygonColourArray, BufferUsageHint.DynamicDraw)
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_OutLineId)
        GL.BufferData(BufferTarget.ArrayBuffer, New IntPtr(il * 24), Vbo_OutLineVertexArray, BufferUsageHint.StaticDraw)
        GL.BindBuffer(BufferTarget.ArrayBuffer, 0)
    End Sub
#End Region

#Region "View System"
    ''' <summary>
    ''' Bounding box of all parts, the camera distance that fits it (ObjectLength) and the depth
    ''' margin of the projections (FarLength, the box diagonal). With no parts the box is that of
    ''' the drawn axes, 0 to 2 on each axis.
    ''' </summary>
    Private Sub DataCheck()
        Dim first As Boolean = True
        For i As Integer = 0 To PltParts.Item.Count - 1
            For Each p As Vector3d In PltParts.Item(i).face_p
                If first Then
                    xmin = p.X : xmax = p.X
                    ymin = p.Y : ymax = p.Y
                    zmin = p.Z : zmax = p.Z
                    first = False
                Else
                    xmin = Math.Min(xmin, p.X) : xmax = Math.Max(xmax, p.X)
                    ymin = Math.Min(ymin, p.Y) : ymax = Math.Max(ymax, p.Y)
                    zmin = Math.Min(zmin, p.Z) : zmax = Math.Max(zmax, p.Z)
                End If
            Next
        Next
        If first Then
            xmin = 0.0 : xmax = 2.0
            ymin = 0.0 : ymax = 2.0
            zmin = 0.0 : zmax = 2.0
        End If

        FarLength = Math.Sqrt((xmax - xmin) ^ 2 + (ymax - ymin) ^ 2 + (zmax - zmin) ^ 2)
        ' The sphere round the box fills the perspective field of view (Fovy) at this distance. In
        ' orthographic mode the view height equals the distance, so the box takes about half of it.
        ObjectLength = FarLength / 2.0 / Math.Sin(Fovy / 2.0 * Math.PI / 180.0)
    End Sub

    ''' <summary>
    ''' Camera at ObjectLength from the box centre, in the view cube's start direction (elevation
    ''' 15°, azimuth 225°), Z up, with pan and zoom cleared.
    ''' </summary>
    Private Sub cameraPos_init()
        targetPos = New Vector3d((xmin + xmax) / 2.0, (ymin + ymax) / 2.0, (zmin + zmax) / 2.0)
        targetPosZero = targetPos

        Dim elevation As Double = 15.0
        Dim azimuth As Double = 225.0
        Dim relativeCameraPos As Vector3d
        relativeCameraPos.X = ObjectLength * Math.Cos(elevation * Math.PI / 180.0) * Math.Cos(azimuth * Math.PI / 180.0)
        relativeCameraPos.Y = ObjectLength * Math.Cos(elevation * Math.PI / 180.0) * Math.Sin(azimuth * Math.PI / 180.0)
        relativeCameraPos.Z = ObjectLength * Math.Sin(elevation * Math.PI / 180.0)
        cameraPos = targetPos + relativeCameraPos

        cameraUpVec = New Vector3d(0.0, 0.0, 1.0)
        pan = Vector3d.Zero
        drawScale = 1.0

        ' With no point chosen yet, the select point mode starts at the centre as well.
        If RotationCenterSw = 1 Then
            RotationCenter = targetPosZero
        Else
            RotationCenter = targetPos
        End If
    End Sub

    ''' <summary>
    ''' selectsw = 0 resets the projection; any other value multiplies the perspective onto the
    ''' current matrix, as ViewCube_SetProjectionTransform does. Before a model is set (FarLength
    ''' 0) or while the control has no area, the projection is left as it is.
    ''' </summary>
    Private Sub SetProjectionTransform(ByVal selectsw As Integer)
        If FarLength <= 0.0 Or GlControl1.Width <= 0 Or GlControl1.Height <= 0 Then Exit Sub

        GlControl1.MakeCurrent()
        If cameraType = 1 Then
            OpenTK_updateProjectionMatrix()
        Else
            If selectsw = 0 Then
                GL.MatrixMode(MatrixMode.Projection)
                GL.LoadIdentity()
            End If
            Dim len As Double = (cameraPos - targetPos).Length
            Dim proj As Matrix4d = Matrix4d.CreatePerspectiveFieldOfView(Fovy * Math.PI / 180.0, GlControl1.AspectRatio, FarLength * 0.001, len + FarLength * 2.0)
            GL.MultMatrix(proj)
        End If
        GL.MatrixMode(MatrixMode.Modelview)
    End Sub

    Private Sub SetModelViewTransform()
        GlControl1.MakeCurrent()

        Dim mview As Matrix4d = Matrix4d.LookAt(cameraPos, targetPos, cameraUpVec)

        GL.MatrixMode(MatrixMode.Modelview)
        GL.LoadIdentity()
        GL.LoadMatrix(mview)
    End Sub

    ''' <summary>
    ''' Turns cameraPos and targetPos about RotationCenter, and with turnUp also the up vector.
    ''' </summary>
    Private Sub OpenTK_RotateCamera(ByVal axis As Vector3d, ByVal angle As Double, ByVal turnUp As Boolean)
        If angle = 0.0 Then Exit Sub
        axis.Normalize()
        Dim q As Quaterniond = Quaterniond.FromAxisAngle(axis, angle)
        cameraPos = RotationCenter + Vector3d.Transform(cameraPos - RotationCenter, q)
        targetPos = RotationCenter + Vector3d.Transform(targetPos - RotationCenter, q)
        If turnUp Then cameraUpVec = Vector3d.Transform(cameraUpVec, q)
    End Sub

    ''' <summary>
    ''' Applies the pending rotation (thetaDelta, phiDelta), zoom (drawScale) and pan, then clears
    ''' them. cameraNavi 0 orbits with Z up and the polar limits; 1 is a trackball about the screen
    ''' axes; 2 is a trackball that turns sideways about Z. A positive phiDelta lowers the camera.
    ''' </summary>
    Private Sub OpenTK_UpdateCameraPosition()
        Dim fwd As Vector3d = targetPos - cameraPos
        If cameraNavi = 0 Then
            cameraUpVec = New Vector3d(0.0, 0.0, 1.0)
            ' Polar angle from +Z, kept inside the limits and off the poles.
            Dim phi0 As Double = Math.Acos(Math.Max(-1.0, Math.Min(1.0, -fwd.Z / fwd.Length)))
            Dim phi As Double = phi0 + phiDelta
            phi = Math.Max(minPolarAngle, Math.Min(maxPolarAngle, phi))
            phi = Math.Max(EPS, Math.Min(Math.PI - EPS, phi))
            OpenTK_RotateCamera(cameraUpVec, thetaDelta, False)
            OpenTK_RotateCamera(Vector3d.Cross(targetPos - cameraPos, cameraUpVec), phi - phi0, False)
        Else
            ' The up vector is made square to the view first (the menu resets it to Z).
            Dim right As Vector3d = Vector3d.Cross(fwd, cameraUpVec)
            cameraUpVec = Vector3d.Normalize(Vector3d.Cross(right, fwd))
            If cameraNavi = 1 Then
                OpenTK_RotateCamera(cameraUpVec, thetaDelta, True)
            Else
                OpenTK_RotateCamera(New Vector3d(0.0, 0.0, 1.0), thetaDelta, True)
            End If
            OpenTK_RotateCamera(Vector3d.Cross(targetPos - cameraPos, cameraUpVec), phiDelta, True)
        End If

        ' Zoom keeps the direction and scales the distance to the target.
        Dim offset As Vector3d = cameraPos - targetPos
        Dim radius As Double = offset.Length * drawScale
        radius = Math.Max(minDistance, Math.Min(maxDistance, radius))
        offset.Normalize()
        cameraPos = targetPos + offset * radius

        targetPos += pan
        cameraPos += pan
        ' The display centre follows the target.
        If RotationCenterSw = 0 Then RotationCenter = targetPos

        thetaDelta = 0.0
        phiDelta = 0.0
        drawScale = 1.0
        pan = Vector3d.Zero

        ' The orthographic box and the perspective far plane follow the distance.
        SetProjectionTransform(0)
        OpenTK_updateLightPosition()
        SetModelViewTransform()
        ViewCube_UpdateCameraPosition()
    End Sub

    ''' <summary>
    ''' Preset views by the view cube's DspNo code (see ViewCube_CameraPos_Change): the distance
    ''' to the target is kept, the direction set and the up vector reset to Z.
    ''' </summary>
    Private Sub CameraPos_Change(ByVal DspNo As Integer)
        Dim distance As Double = (cameraPos - targetPos).Length

        cameraUpVec = New Vector3d(0.0, 0.0, 1.0)

        Dim IpRowel As Integer = Int((DspNo - 1) / 8)
        Dim IpColmn As Integer
        Math.DivRem(DspNo - 1, 8, IpColmn)

        Dim PhaseD As Double = 45 * IpRowel
        Dim PhaseA As Double = 45 * IpColmn
        If DspNo = 49 Then
            PhaseD = 270.01
            PhaseA = 0
        End If

        Dim tmpVec3d As Vector3d
        tmpVec3d.X = distance * Math.Cos(PhaseD * Math.PI / 180) * Math.Cos(PhaseA * Math.PI / 180)
        tmpVec3d.Y = distance * Math.Cos(PhaseD * Math.PI / 180) * Math.Sin(PhaseA * Math.PI / 180)
        tmpVec3d.Z = distance * Math.Sin(PhaseD * Math.PI / 180)

        cameraPos = targetPos + tmpVec3d
    End Sub

    ''' <summary>
    ''' Casts the ray under the mouse (depth 0 to 1) into the parts. Point modes (12 to 14) pick a
    ''' part corner within 10 pixels; the others pick a part.
    ''' </summary>
    Private Sub PltParts_Picking(ByVal e As MouseEventArgs)
        SelPartsIdx = -1
        SelPntIdx = -1
        SelPntIdxParts = -1

        SetModelViewTransform()
        Dim modelMatrix(15) As Double
        Dim projMatrix(15) As Double
        Dim viewport(3) As Integer
        GL.GetDouble(GetPName.ModelviewMatrix, modelMatrix)
        GL.GetDouble(GetPName.ProjectionMatrix, projMatrix)
        GL.GetInteger(GetPName.Viewport, viewport)

        ' Window Y counts from the bottom of the viewport.
        Dim winy As Double = viewport(3) - e.Y
        Dim la As Vector3d
        Dim lb As Vector3d
        OpenTK_GluUnProject(e.X, winy, 0.0, modelMatrix, projMatrix, viewport, la.X, la.Y, la.Z)
        OpenTK_GluUnProject(e.X, winy, 1.0, modelMatrix, projMatrix, viewport, lb.X, lb.Y, lb.Z)

        If MouseState = AsPltParts.MsState.PickPntElevation Or MouseState = AsPltParts.MsState.PickMeasureLength Or MouseState = AsPltParts.MsState.PickPntMeasureLength Then
            ' World length of 10 pixels at the target distance.
            Dim len As Double = (cameraPos - targetPos).Length
            Dim gosa As Double
            If cameraType = 1 Then
                gosa = 10.0 * len / viewport(3)
            Else
                gosa = 10.0 * 2.0 * len * Math.Tan(Fovy / 2.0 * Math.PI / 180.0) / viewport(3)
            End If
            PltParts.PickPoint(la, lb, gosa, SelPntIdxParts, SelPntIdx)
        Else
            SelPartsIdx = PltParts.PickParts(la, lb, SelPartsCrossPnt)
        End If
    End Sub
#End Region

#Region "Layer"
    ''' <summary>
    ''' One node per block (Tag 1) with its layers as children in PltParts.Layer order, checked by
    ''' Dispflag. A layer's BlockNo is its block's 1-based position in PltParts.Block. Button1,
    ''' Button2 and AfterCheck walk the children in this order as PltParts.Layer.
    ''' </summary>
    Private Sub LayerTreeView_Set()
        As_TreeView1.BeginUpdate()
        As_TreeView1.Nodes.Clear()
        For b As Integer = 0 To PltParts.Block.Count - 1
            Dim blockNode As New TreeNode(PltParts.Block(b).Name)
            blockNode.Tag = 1
            Dim allChecked As Boolean = True
            For Each ly As CLayer In PltParts.Layer
                If ly.BlockNo <> b + 1 Then Continue For
                Dim layerNode As New TreeNode(ly.Name)
                layerNode.Tag = 2
                layerNode.Checked = ly.Dispflag
                If Not ly.Dispflag Then allChecked = False
                blockNode.Nodes.Add(layerNode)
            Next
            blockNode.Checked = allChecked
            As_TreeView1.Nodes.Add(blockNode)
        Next
        As_TreeView1.ExpandAll()
        As_TreeView1.EndUpdate()

        As_TreeView1.Visible = PltParts.Layer.Count > 0
        Button1.Visible = As_TreeView1.Visible
        Button2.Visible = As_TreeView1.Visible
        LayerTreeView_ChangeSize()
    End Sub

    ''' <summary>
    ''' The tree grows with its rows up from the bottom left of the panel, at most to the panel's
    ''' height less the buttons above it, which follow its top.
    ''' </summary>
    Private Sub LayerTreeView_ChangeSize()
        Dim rows As Integer = 0
        For Each nd As TreeNode In As_TreeView1.Nodes
            rows += 1 + nd.Nodes.Count
        Next
        Dim bottom As Integer = Panel1.ClientSize.Height - 27
        Dim h As Integer = As_TreeView1.ItemHeight * rows + 4
        Dim hmax As Integer = bottom - Button1.Height - 8 - 9
        If h > hmax Then h = hmax
        If h < 0 Then h = 0
        As_TreeView1.SetBounds(As_TreeView1.Left, bottom - h, As_TreeView1.Width, h)
        Button1.Top = As_TreeView1.Top - Button1.Height - 8
        Button2.Top = Button1.Top
    End Sub

    ''' <summary>
    ''' The layers are listed in As_TreeView1 (LayerTreeView_Set); this form has no checked list
    ''' box, so there is nothing to fill.
    ''' </summary>
    Private Sub LayerCheckedListBox_Set()
    End Sub
#End Region

End Class
