' Event handlers for a form with two OpenGL controls: GlControl1 shows the model and GlControl2
' shows a textured view cube. The GlControl1 paint handler clears the buffers, sets the camera and
' lights, draws the VBO geometry and an axis triad, then adds overlays chosen by MouseState.
' MouseState works as a state machine: values below DirectPick are camera drags (rotate or pan)
' started in MouseDown and ended in MouseUp, and higher values are pick modes where each mouse
' move picks under the cursor and clicks advance or cancel the mode. Layer visibility follows the
' tree view's child check boxes, which map in order onto PltParts.Layer by a running index.
' Hovering over the view cube picks a face into ViewCube_SelectedPartId, and a click applies that
' face's camera preset to the main view.
Imports OpenTK.Graphics.OpenGL
Imports OpenTK.GLControl
Partial Public Class ModelView
    Inherits System.Windows.Forms.Form


    Private Sub GlControl1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GlControl1.Paint

        ' Both GL controls issue GL calls, and these go to whichever context is current, so this
        ' context must be made current before drawing or the frame could land in GlControl2's
        ' context.
        GlControl1.MakeCurrent()

        ' バッファのクリア -----
        GL.Clear(ClearBufferMask.ColorBufferBit)
        GL.Clear(ClearBufferMask.DepthBufferBit)

        ' The modelview must be set before the light positions below, because OpenGL transforms a
        ' light position by the modelview matrix in effect when it is set; this keeps the lights
        ' fixed relative to the scene.
        SetModelViewTransform()

        ' 光源の設定 -----
        GL.Enable(EnableCap.Lighting)      ' 光源計算を実行

        ' Only the value 1 turns Light0 on here; other values leave Light0's enable state and
        ' parameters as they already were.
        If Light0Sw = 1 Then
            GL.Light(LightName.Light0, LightParameter.Ambient, AmbientColor)
            GL.Light(LightName.Light0, LightParameter.Diffuse, DiffuseColor)
            GL.Light(LightName.Light0, LightParameter.Specular, SpecularColor)
            GL.Enable(EnableCap.Light0)
            GL.Light(LightName.Light0, LightParameter.Position, light0Pos)
        End If

        If Light1Sw = 1 Then
            GL.Light(LightName.Light1, LightParameter.Ambient, Ambient1Color)
            GL.Light(LightName.Light1, LightParameter.Diffuse, Diffuse1Color)
            GL.Light(LightName.Light1, LightParameter.Specular, Specular1Color)
            GL.Enable(EnableCap.Light1)
            GL.Light(LightName.Light1, LightParameter.Position, light1Pos)

        Else
            ' With the switch off, Light1 stays enabled but gets all-zero colors, so it adds
            ' nothing to the shading; its position is not updated in this branch.
            GL.Light(LightName.Light1, LightParameter.Ambient, New Single() {0.0F, 0.0F, 0.0F, 0.0F})
            GL.Light(LightName.Light1, LightParameter.Diffuse, New Single() {0.0F, 0.0F, 0.0F, 0.0F})
            GL.Light(LightName.Light1, LightParameter.Specular, New Single() {0.0F, 0.0F, 0.0F, 0.0F})
            GL.Enable(EnableCap.Light1)
        End If

        ' Model geometry is drawn with lighting and depth testing on, before any overlay that
        ' turns them off.
        DrawVboArray()

        '回転の中心点
        If MouseState = AsPltParts.MsState.RotatingEye Then
            ' The rotation center marker is drawn only while a left-button rotation drag is in
            ' progress.
            DrawRotationCenterPoint(RotationCenter, 8.0)
        End If

        ' The axis triad is drawn with depth test and lighting off so it shows over the model in
        ' flat colors: red X, green Y and blue Z, each 2 units long from the model origin. Both
        ' states are switched back on afterwards, which later drawing relies on. The line width of
        ' 2 is not reset here.
        GL.Disable(EnableCap.DepthTest)
        GL.Disable(EnableCap.Lighting)
        GL.LineWidth(2)
        GL.Begin(BeginMode.Lines)
        GL.Color3(1.0, 0.0, 0.0)
        GL.Vertex3(0, 0, 0)
        GL.Vertex3(2, 0, 0)
        GL.Color3(0.0, 1.0, 0.0)
        GL.Vertex3(0, 0, 0)
        GL.Vertex3(0, 2, 0)
        GL.Color3(0.0, 0.0, 1.0)
        GL.Vertex3(0, 0, 0)
        GL.Vertex3(0, 0, 2)
        GL.End()
        GL.Enable(EnableCap.Lighting)
        GL.Enable(EnableCap.DepthTest)

        ' In the three point-picking modes, a marker is drawn at the point under the cursor once a
        ' part and a vertex index are both valid (not -1).
        If ((MouseState = AsPltParts.MsState.PickPntElevation) Or (MouseState = AsPltParts.MsState.PickPntMeasureLength) Or (MouseState = AsPltParts.MsState.PickMeasureLength)) And SelPntIdx >= 0 And SelPntIdxParts >= 0 Then

            ' The matrices are read back after SetModelViewTransform, so the projected point
            ' matches what was just drawn.
            Dim viewMatrix(15) As Double
            Dim projectionMatrix(15) As Double
            Dim viewport(3) As Integer
            GL.GetInteger(GetPName.Viewport, viewport)
            GL.GetDouble(GetPName.ModelviewMatrix, viewMatrix)
            GL.GetDouble(GetPName.ProjectionMatrix, projectionMatrix)

            Dim win As Double() = New Double(2) {}
            ' OpenTK_GluProject fills win with the window x, y and depth of the picked face
            ' vertex; only x and y are used below.
            OpenTK_GluProject(PltParts.Item(SelPntIdxParts).face_p(SelPntIdx).X, PltParts.Item(SelPntIdxParts).face_p(SelPntIdx).Y, PltParts.Item(SelPntIdxParts).face_p(SelPntIdx).Z, viewMatrix, projectionMatrix, viewport, win)

            ' Temporarily switch to pixel space: the ortho box spans the control size with y=0 at
            ' the top edge, so the marker is drawn in screen units.
            GL.MatrixMode(MatrixMode.Projection)
            GL.PushMatrix()
            GL.LoadIdentity()
            GL.Ortho(0, GlControl1.Width, GlControl1.Height, 0.0, -1.0, 1.0)
            GL.MatrixMode(MatrixMode.Modelview)
            ' Both matrices are pushed so the pops further down can restore the 3D camera; the
            ' pops must stay in reverse order of these pushes.
            GL.PushMatrix()
            GL.LoadIdentity()

            GL.Disable(EnableCap.DepthTest)    'zテストdisable
            GL.Disable(EnableCap.Lighting)

            GL.Color3(1.0, 1.0, 0.0)
            DrawPickPointScreen(win(0), win(1), 4.0)

            GL.Enable(EnableCap.Lighting)
            GL.Enable(EnableCap.DepthTest)

            GL.MatrixMode(MatrixMode.Modelview)
            GL.PopMatrix()
            GL.MatrixMode(MatrixMode.Projection)
            GL.PopMatrix()

            ' In elevation mode the picked vertex's coordinates are shown as a three-line text
            ' texture anchored at that vertex.
            If MouseState = AsPltParts.MsState.PickPntElevation Then
                Dim tPos As New OpenTK.Vector3d(PltParts.Item(SelPntIdxParts).face_p(SelPntIdx))
                Dim m As String
                m = "X=" & Format(tPos.X, "0.000") & ControlChars.NewLine &
                    "Y=" & Format(tPos.Y, "0.000") & ControlChars.NewLine &
                    "Z=" & Format(tPos.Z, "0.000")

                OpenTK_DrawStringTexture(m, StringFntSz, PntTextureID, tPos, 3)
            End If
        End If

        ' In volume mode the hovered part's volume and its g point (shown as GX, GY, GZ) are
        ' labeled at that point.
        If MouseState = AsPltParts.MsState.PickVolume And SelPartsIdx >= 0 Then
            Dim tPos As New OpenTK.Vector3d(PltParts.Item(SelPartsIdx).g)
            Dim m As String
            m = "V=" & Format(PltParts.Item(SelPartsIdx).vol, "0.000000") & ControlChars.NewLine &
                "GX=" & Format(tPos.X, "0.000") & ControlChars.NewLine &
                "GY=" & Format(tPos.Y, "0.000") & ControlChars.NewLine &
                "GZ=" & Format(tPos.Z, "0.000")
            OpenTK_DrawStringTexture(m, StringFntSz, VolTextureID, tPos, 4)
        End If

        If MouseState = AsPltParts.MsState.PickLayer And SelPartsIdx >= 0 Then
            ' LayerNo is 1-based while PltVol is indexed from 0, so LayerNo 3 reads PltVol(2); the
            ' label shows that layer's name, volume and Gp point.
            Dim n As Integer = PltParts.Item(SelPartsIdx).LayerNo - 1
            Dim tPos As New OpenTK.Vector3d(PltVol(n).Gp)
            Dim m As String
            m = PltVol(n).Nm &
                ControlChars.NewLine &
                "V=" & Format(PltVol(n).Vv, "0.000000") & ControlChars.NewLine &
                "GX=" & Format(tPos.X, "0.000") & ControlChars.NewLine &
                "GY=" & Format(tPos.Y, "0.000") & ControlChars.NewLine &
                "GZ=" & Format(tPos.Z, "0.000")
            OpenTK_DrawStringTexture(m, StringFntSz, VolTextureID, tPos, 5)
        End If

        ' During the second step of length measuring, a smaller marker is drawn at the fixed first
        ' point SelectP1, in addition to the marker at the hovered vertex drawn above, and the two
        ' points are joined by a line.
        If MouseState = AsPltParts.MsState.PickPntMeasureLength And SelPntIdx >= 0 And SelPntIdxParts >= 0 Then
            Dim viewMatrix(15) As Double
            Dim projectionMatrix(15) As Double
            Dim viewport(3) As Integer
            GL.GetInteger(GetPName.Viewport, viewport)
            GL.GetDouble(GetPName.ModelviewMatrix, viewMatrix)
            GL.GetDouble(GetPName.ProjectionMatrix, projectionMatrix)
            Dim win As Double() = New Double(2) {}
            OpenTK_GluProject(SelectP1.X, SelectP1.Y, SelectP1.Z, viewMatrix, projectionMatrix, viewport, win)

            GL.MatrixMode(MatrixMode.Projection)
            GL.PushMatrix()
            GL.LoadIdentity()
            GL.Ortho(0, GlControl1.Width, GlControl1.Height, 0.0, -1.0, 1.0)
            GL.MatrixMode(MatrixMode.Modelview)
            GL.PushMatrix()
            GL.LoadIdentity()

            GL.Disable(EnableCap.DepthTest)    'zテストdisable
            GL.Disable(EnableCap.Lighting)

            GL.Color3(1.0, 1.0, 0.0)
            DrawPickPointScreen(win(0), win(1), 3.0)

            GL.Enable(EnableCap.Lighting)
            GL.Enable(EnableCap.DepthTest)

            GL.MatrixMode(MatrixMode.Modelview)
            GL.PopMatrix()
            GL.MatrixMode(MatrixMode.Projection)
            GL.PopMatrix()

            ' Lighting and depth test are off again so the measuring line is drawn flat yellow and
            ' never hidden by the model.
            GL.Disable(EnableCap.Lighting)
            GL.Disable(EnableCap.DepthTest)

            GL.Color3(1.0, 1.0, 0.0)
            GL.LineWidth(1.4F)
            GL.Begin(BeginMode.Lines)
            GL.Vertex3(SelectP1.X, SelectP1.Y, SelectP1.Z)
            GL.Vertex3(PltParts.Item(SelPntIdxParts).face_p(SelPntIdx).X, PltParts.Item(SelPntIdxParts).face_p(SelPntIdx).Y, PltParts.Item(SelPntIdxParts).face_p(SelPntIdx).Z)
            GL.End()

            GL.Enable(EnableCap.Lighting)
            GL.Enable(EnableCap.DepthTest)

            Dim tPos As New OpenTK.Vector3d(SelectP1)

            Dim m As String
            m = "X=" & Format(SelectP1.X, "0.000") & ControlChars.NewLine &
                "Y=" & Format(SelectP1.Y, "0.000") & ControlChars.NewLine &
                "Z=" & Format(SelectP1.Z, "0.000")

            Dim d As Double
            ' L is the straight 3D distance between the two points, and the label sits at their
            ' midpoint. For example, SelectP1 (0,0,0) and vertex (3,4,0) give L=5.000000 placed at
            ' (1.5,2,0).
            d = (SelectP1 - PltParts.Item(SelPntIdxParts).face_p(SelPntIdx)).Length
            m = "L=" & Format(d, "0.000000")
            tPos = (SelectP1 + PltParts.Item(SelPntIdxParts).face_p(SelPntIdx)) * 0.5
            OpenTK_DrawStringTexture(m, StringFntSz, LenTextureID, tPos, 1)
        End If

        ' Every overlay must be drawn before this swap, because the back buffer is what gets
        ' shown.
        GlControl1.SwapBuffers()

    End Sub

    ''' <summary>
    ''' On resize, the viewport and projection are fitted to the new client size so the aspect ratio
    ''' stays right, and the tree view layout is adjusted.
    ''' </summary>
    Private Sub GlControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles GlControl1.Resize
        GlControl1.MakeCurrent()
        GL.Viewport(0, 0, GlControl1.Width, GlControl1.Height)
        SetProjectionTransform(0)
        LayerTreeView_ChangeSize()
    End Sub
    ''' <summary>
    ''' Does the same work as Resize once, then stops its own timer, so it works as a one-shot
    ''' deferred resize.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        GlControl1.MakeCurrent()
        GL.Viewport(0, 0, GlControl1.Width, GlControl1.Height)
        SetProjectionTransform(0)
        LayerTreeView_ChangeSize()
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' States below DirectPick are navigation states: the left button starts a rotation and the
    ''' right button starts a pan. Each stores the press position so MouseMove can apply movement
    ''' step by step.
    ''' </summary>
    Private Sub GlControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles GlControl1.MouseDown
        If MouseState < AsPltParts.MsState.DirectPick Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                rotateStart.X = e.X
                rotateStart.Y = e.Y
                MouseState = AsPltParts.MsState.RotatingEye
                ' With RotationCenterSw = 2, the part under the cursor is picked and the hit point
                ' becomes the rotation center; if nothing is hit, the previous center is kept.
                If RotationCenterSw = 2 Then
                    PltParts_Picking(e)
                    If SelPartsIdx >= 0 Then
                        RotationCenter = SelPartsCrossPnt
                    End If
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                panStart.X = e.X
                panStart.Y = e.Y
                MouseState = AsPltParts.MsState.PaningEye
            End If
            ' The tree and buttons are hidden during a drag; MouseUp shows them again if there are
            ' layers.
            As_TreeView1.Visible = False
            Button1.Visible = False
            Button2.Visible = False
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A left click in PickMeasureLength stores the hovered vertex as the first point
                ' and moves on to the second-point state. Left clicks in other pick modes do
                ' nothing here.
                If MouseState = AsPltParts.MsState.PickMeasureLength Then
                    PltParts_Picking(e)
                    If SelPntIdx >= 0 And SelPntIdxParts >= 0 Then
                        SelectP1 = New OpenTK.Vector3d(PltParts.Item(SelPntIdxParts).face_p(SelPntIdx))
                        MouseState = AsPltParts.MsState.PickPntMeasureLength
                        Label1.Text = "2点間距離の2点目を選択してください。"
                    End If
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right click steps back one level. From the second-point state it returns to
                ' choosing the first point; from any other pick mode it leaves picking for None
                ' and restores the side controls. Selections are cleared in both cases so the
                ' paint handler draws no stale overlay.
                If MouseState = AsPltParts.MsState.PickPntMeasureLength Then
                    MouseState = AsPltParts.MsState.PickMeasureLength
                    SelPartsIdx = -1
                    SelPntIdx = -1
                    SelPntIdxParts = -1
                    GlControl1.Refresh()
                    Label1.Text = "2点間距離の1点目を選択してください。"
                Else
                    MouseState = AsPltParts.MsState.None
                    SelPartsIdx = -1
                    SelPntIdx = -1
                    SelPntIdxParts = -1
                    GlControl1.Refresh()

                    As_TreeView1.Visible = True
                    Button1.Visible = True
                    Button2.Visible = True
                    Label1.Visible = False
                End If
            End If
        End If
    End Sub
    Private Sub GlControl1_MouseMove(sender As Object, e As MouseEventArgs) Handles GlControl1.MouseMove

        If MouseState = AsPltParts.MsState.RotatingEye And e.Button = Windows.Forms.MouseButtons.Left Then
            rotateEnd.X = e.X
            rotateEnd.Y = e.Y

            ' The movement since the last event becomes an angle, where a drag across the full
            ' control width equals 2π times rotateSpeed. For example, width 800, dx 100 and
            ' rotateSpeed 1 subtract about 0.785 rad from thetaDelta. Moving rotateStart to the
            ' end point makes each event apply only the new movement.
            rotateDelta = OpenTK.Vector2.Subtract(rotateEnd, rotateStart)

            Dim temp As Double

            temp = 2 * Math.PI * rotateDelta.X / GlControl1.Width * rotateSpeed
            thetaDelta -= temp

            temp = 2 * Math.PI * rotateDelta.Y / GlControl1.Height * rotateSpeed
            phiDelta -= temp

            rotateStart.X = rotateEnd.X
            rotateStart.Y = rotateEnd.Y
            OpenTK_UpdateCameraPosition()
            GlControl1.Refresh()

        ElseIf MouseState = AsPltParts.MsState.PaningEye And e.Button = Windows.Forms.MouseButtons.Right Then
            panEnd.X = e.X
            panEnd.Y = e.Y

            ' Panning also uses only the movement since the previous event, because panStart is
            ' advanced after each step.
            panDelta = OpenTK.Vector2.Subtract(panEnd, panStart)
            OpenTK_Pan(panDelta)
            panStart.X = panEnd.X
            panStart.Y = panEnd.Y
            OpenTK_UpdateCameraPosition()
            GlControl1.Refresh()

        ElseIf MouseState >= AsPltParts.MsState.PickVolume Then
            PltParts_Picking(e)
            GlControl1.Refresh()
        End If
    End Sub

    Private Sub GlControl1_MouseUp(sender As Object, e As MouseEventArgs) Handles GlControl1.MouseUp
        ' Only navigation drags end on release; pick modes remain active until a right click
        ' cancels them.
        If MouseState < AsPltParts.MsState.DirectPick Then
            MouseState = AsPltParts.MsState.None
            GlControl1.Refresh()
            If PltParts.Layer.Count > 0 Then
                As_TreeView1.Visible = True
                Button1.Visible = True
                Button2.Visible = True
            Else
                As_TreeView1.Visible = False
                Button1.Visible = False
                Button2.Visible = False
            End If
        End If
    End Sub

    Private Sub GlControl1_MouseWheel(sender As Object, e As MouseEventArgs) Handles GlControl1.MouseWheel
        ' A positive wheel delta dollies out and any other value, including 0, dollies in, each by
        ' a factor of 0.95. The camera position is then recomputed before the redraw.
        If e.Delta > 0 Then
            OpenTK_DollyOut(0.95)
        Else
            OpenTK_DollyIn(0.95)
        End If

        OpenTK_UpdateCameraPosition()
        GlControl1.Refresh()

    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub CheckedListBox1_ItemCheck(sender As Object, e As ItemCheckEventArgs)

    End Sub
    ''' <summary>
    ''' Checks every node. IX walks the child nodes parent by parent, so PltParts.Layer must be in
    ''' the same order as the child nodes and hold at least as many entries. Checked changes made by
    ''' code raise AfterCheck without a mouse action, so that handler ignores them while
    ''' TreeViewClick is False.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim IX As Integer = 0
        For i As Integer = 0 To As_TreeView1.Nodes.Count - 1
            As_TreeView1.Nodes(i).Checked = True
            For j As Integer = 0 To As_TreeView1.Nodes(i).Nodes.Count - 1
                As_TreeView1.Nodes(i).Nodes(j).Checked = True
                PltParts.Layer(IX).Dispflag = As_TreeView1.Nodes(i).Nodes(j).Checked
                IX += 1
            Next
        Next
        GlControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Same walk as Button1, but it unchecks all nodes and hides every layer.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim IX As Integer = 0
        For i As Integer = 0 To As_TreeView1.Nodes.Count - 1
            As_TreeView1.Nodes(i).Checked = False
            For j As Integer = 0 To As_TreeView1.Nodes(i).Nodes.Count - 1
                As_TreeView1.Nodes(i).Nodes(j).Checked = False
                PltParts.Layer(IX).Dispflag = As_TreeView1.Nodes(i).Nodes(j).Checked
                IX += 1
            Next
        Next
        GlControl1.Refresh()
    End Sub
    Private Sub ModelView_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Releases the three polygon buffer names held in Vbo_PolygonID and the outline buffer
        ' when the form is disposed.
        GL.DeleteBuffers(3, Vbo_PolygonID)
        GL.DeleteBuffer(Vbo_OutLineId)
    End Sub
    Private Sub As_TreeView1_MouseDown(sender As Object, e As MouseEventArgs) Handles As_TreeView1.MouseDown
        ' A click on a node's label toggles its check box by hand, and a click on the check box
        ' itself (StateImage) is toggled by the control. Both set TreeViewClick so AfterCheck
        ' treats the change as made by the user.
        Dim h As TreeViewHitTestInfo = As_TreeView1.HitTest(e.Location)
        If h.Location = TreeViewHitTestLocations.Label Then
            TreeViewClick = True
            h.Node.Checked = Not (h.Node.Checked)
        ElseIf h.Location = TreeViewHitTestLocations.StateImage Then
            TreeViewClick = True
        End If
    End Sub
    Private Sub As_TreeView1_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles As_TreeView1.AfterCheck
        ' TreeViewClick is cleared first, so the child and parent check changes made below, which
        ' raise AfterCheck again without a mouse action, fall through this guard instead of
        ' cascading.
        If TreeViewClick = True Or e.Action = TreeViewAction.ByMouse Then
            TreeViewClick = False
            '親→子

            If e.Node.Tag = 1 Then
                For Each childNode As TreeNode In e.Node.Nodes
                    childNode.Checked = e.Node.Checked
                Next
            Else
                '子→親
                Dim parentCheck As Integer = 0
                For Each siblingNode As TreeNode In e.Node.Parent.Nodes
                    If siblingNode.Checked Then parentCheck += 1
                Next
                ' A parent is checked only when all of its children are checked. For example, with
                ' 3 siblings and 3 checked the parent becomes checked; with 2 checked it is
                ' unchecked.
                If parentCheck = e.Node.Parent.Nodes.Count Then
                    e.Node.Parent.Checked = e.Node.Checked
                Else
                    e.Node.Parent.Checked = False
                End If
            End If
            'すべての子レイヤーが選択されたらチェックする。
            '一つでもチェックがなければチェックをはずす。
            Dim IX As Integer = 0
            ' After any user change, every layer's Dispflag is synced from the child nodes in tree
            ' order, using the same running index as the buttons.
            For i As Integer = 0 To As_TreeView1.Nodes.Count - 1
                For j As Integer = 0 To As_TreeView1.Nodes(i).Nodes.Count - 1
                    PltParts.Layer(IX).Dispflag = As_TreeView1.Nodes(i).Nodes(j).Checked
                    IX += 1
                Next
            Next

            GlControl1.Refresh()
        End If
    End Sub

    Private Sub GlControl2_Load(sender As Object, e As EventArgs) Handles GlControl2.Load

        ' The view cube has its own context and state: depth test, back-face culling and six face
        ' textures loaded in a fixed order.
        GlControl2.MakeCurrent()
        GL.Enable(EnableCap.DepthTest)
        GL.Enable(EnableCap.CullFace)
        GL.CullFace(CullFaceMode.Back)

        CreateTexture(My.Resources.Front)
        CreateTexture(My.Resources.Right)
        CreateTexture(My.Resources.Left)
        CreateTexture(My.Resources.Back)
        CreateTexture(My.Resources.Top)
        CreateTexture(My.Resources.Bottom)

        ViewCube_cameraPos_init()

        ViewCube_SetProjectionTransform(0)

        ' 光源の設定 -----
        GL.Enable(EnableCap.Lighting)      ' 光源計算を実行
        ' The w component of 0 makes this a directional light. It is set before any cube
        ' modelview, so it is transformed only by the matrix current at load time.
        Dim lightPosition As Single() = New Single() {0.0F, 2.0F, 10.0F, 0.0F}
        GL.Light(LightName.Light0, LightParameter.Position, lightPosition)
        GL.Enable(EnableCap.Light0)

    End Sub

    Private Sub GlControl2_Paint(sender As Object, e As PaintEventArgs) Handles GlControl2.Paint
        GlControl2.MakeCurrent()

        ' バッファのクリア -----
        GL.Clear(ClearBufferMask.ColorBufferBit)
        GL.Clear(ClearBufferMask.DepthBufferBit)
        ViewCube_SetModelViewTransform()
        ' Mode 0 draws the textured cube for display; MouseMove draws it in mode 1 for picking.
        ViewCube_DrawTex(0)

        GlControl2.SwapBuffers()
    End Sub

    Private Sub GlControl2_MouseClick(sender As Object, e As MouseEventArgs) Handles GlControl2.MouseClick
        GlControl2.MakeCurrent()
        ' ViewCube_SelectedPartId comes from hover picking in MouseMove, and 0 means nothing is
        ' under the cursor. The main camera jumps to the preset for that part, then the
        ' projection, light and both views are updated. The id is reset to 0 so a second click
        ' without moving does nothing.
        If ViewCube_SelectedPartId > 0 Then
            CameraPos_Change(ViewCube_SelectedPartId)
            SetProjectionTransform(0)
            OpenTK_updateLightPosition()
            GlControl1.Refresh()
            ViewCube_UpdateCameraPosition()
            ViewCube_SelectedPartId = 0
            GlControl2.Refresh()
        End If
    End Sub
    Private Sub GlControl2_MouseMove(sender As Object, e As MouseEventArgs) Handles GlControl2.MouseMove

        GlControl2.MakeCurrent()
        If e.X < 0 Or e.Y < 0 Then
            Exit Sub
        End If

        Dim viewport(3) As Integer
        GL.GetInteger(GetPName.Viewport, viewport)
        Dim x As Integer, y As Integer, width As Integer, height As Integer
        x = viewport(0) : y = viewport(1)
        width = viewport(2) : height = viewport(3)

        Const BufSize As Integer = &H1000
        ' VB array bounds are inclusive, so this buffer has 4097 elements, one more than the size
        ' passed to PickPre.
        Dim selectBuf As UInteger() = New UInteger(BufSize) {}
        ' Picking sets up a selection over a 5 by 5 pixel area around the cursor, redraws the cube
        ' in pick mode and decodes the hits into a part id, which is 0 when nothing is hit.
        ViewCube_PickPre(BufSize, selectBuf, e.X, e.Y, 5, 5)
        ViewCube_DrawTex(1)

        ViewCube_SelectedPartId = ViewCube_PickPost(selectBuf, e.X, e.Y)

        GlControl2.Refresh()

    End Sub


End Class
