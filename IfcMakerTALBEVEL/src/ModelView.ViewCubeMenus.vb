' Handles picking on the view cube, the view cube's camera math and the view menus of the model
' form. Picking takes two calls: ViewCube_PickPre puts OpenGL into selection mode and pushes a
' projection limited to the pick area, and ViewCube_PickPost pops it and returns the nearest hit's
' name, so the two calls must be paired on the same context. Menu handlers change shared fields
' such as cameraType, cameraNavi, RotationCenterSw and the polygon flags, then refresh GlControl1
' and GlControl2. The fixed-view menus move both cameras with the same view number.
' GetMenuViewSetting and SaveMenuViewSetting keep those fields in the VB settings store and set
' the menu check marks again.
Partial Public Class ModelView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares a selection pass on the view-cube control. It registers the select buffer, enters
    ''' selection mode and clears the name stack. It then pushes the projection and replaces it with
    ''' the pick region times the cube's orthographic projection. ViewCube_PickPost must follow on
    ''' the same context to pop that projection and return to render mode.
    ''' </summary>
    Private Sub ViewCube_PickPre(ByVal sizeBuffer As Integer, ByVal selectBuffer() As UInteger, ByVal pointX As UInteger, ByVal pointY As UInteger, ByVal delX As UInteger, ByVal delY As UInteger)
        GlControl2.MakeCurrent()

        ' The buffer must be registered before RenderMode(Select), because OpenGL rejects a
        ' SelectBuffer call while already in selection mode.
        OpenTK.Graphics.OpenGL.GL.SelectBuffer(sizeBuffer, selectBuffer)
        OpenTK.Graphics.OpenGL.GL.RenderMode(OpenTK.Graphics.OpenGL.RenderingMode.Select)

        Dim Viewport(3) As Integer
        OpenTK.Graphics.OpenGL.GL.GetInteger(OpenTK.Graphics.OpenGL.GetPName.Viewport, Viewport)

        OpenTK.Graphics.OpenGL.GL.InitNames()

        OpenTK.Graphics.OpenGL.GL.MatrixMode(OpenTK.Graphics.OpenGL.MatrixMode.Projection)
        OpenTK.Graphics.OpenGL.GL.PushMatrix()
        OpenTK.Graphics.OpenGL.GL.LoadIdentity()
        ' Window Y grows downward while OpenGL Y grows upward, so the point is flipped. With a
        ' viewport height of 200, a mouse Y of 50 becomes 150.
        ViewCube_GluPickMatrix(pointX, Viewport(3) - pointY, delX, delY, Viewport)
        ' Argument 1 multiplies the orthographic projection onto the pick matrix instead of
        ' resetting it, so hits are limited to the pick rectangle.
        ViewCube_SetProjectionTransform(1)
        OpenTK.Graphics.OpenGL.GL.MatrixMode(OpenTK.Graphics.OpenGL.MatrixMode.Modelview)
        OpenTK.Graphics.OpenGL.GL.LoadIdentity()
        ViewCube_SetModelViewTransform()
    End Sub

    ''' <summary>
    ''' Ends the selection pass started by ViewCube_PickPre. It returns the first name of the hit
    ''' with the smallest minimum depth, or 0 when nothing was hit.
    ''' </summary>
    Private Function ViewCube_PickPost(ByVal selectBuffer() As UInteger, ByVal pointX As UInteger, ByVal pointY As UInteger) As Integer

        GlControl2.MakeCurrent()
        OpenTK.Graphics.OpenGL.GL.MatrixMode(OpenTK.Graphics.OpenGL.MatrixMode.Projection)
        OpenTK.Graphics.OpenGL.GL.PopMatrix()
        OpenTK.Graphics.OpenGL.GL.MatrixMode(OpenTK.Graphics.OpenGL.MatrixMode.Modelview)

        ' Switching back to render mode returns the hit count. Zero means no hit and a negative
        ' value means the buffer overflowed; both give 0.
        Dim selectBufferHitCount As Integer = OpenTK.Graphics.OpenGL.GL.RenderMode(OpenTK.Graphics.OpenGL.RenderingMode.Render)
        If selectBufferHitCount <= 0 Then
            ViewCube_PickPost = 0
            Exit Function
        End If

        Dim ItemDepth As Double
        Dim ItemNames(3) As UInteger
        ' Normalized depths lie between 0 and 1, so the first hit always beats this start value.
        Dim OnTopDepth As Double = 999.9
        Dim OnTopItem As Integer = 0
        Dim selectBufferCursor As Integer = 0


        ' Each hit record holds the name count, the minimum depth, the maximum depth, then that
        ' many names. The cursor walks these fields in that order.
        For i As Integer = 0 To selectBufferHitCount - 1
            Dim nameCount As UInteger = selectBuffer(selectBufferCursor)

            selectBufferCursor = selectBufferCursor + 1
            ' Depths are stored as unsigned integers scaled to the full 32-bit range. Dividing by
            ' &HFFFFFFFF maps them to 0..1, so &H80000000 gives about 0.5.
            ItemDepth = selectBuffer(selectBufferCursor) / &HFFFFFFFFL

            selectBufferCursor = selectBufferCursor + 1
            Dim maxDeviceZ As Double = selectBuffer(selectBufferCursor) / &HFFFFFFFFL

            selectBufferCursor = selectBufferCursor + 1

            For nCount As Long = 0 To nameCount - 1
                ItemNames(nCount) = selectBuffer(selectBufferCursor)
                selectBufferCursor = selectBufferCursor + 1
            Next

            ' Strict less-than keeps the earlier record when two hits share a minimum depth.
            If ItemDepth < OnTopDepth Then
                OnTopDepth = ItemDepth
                ' Only the first name of the record is kept, so the name pushed first at draw time
                ' is the one returned.
                OnTopItem = ItemNames(0)
            End If
        Next

        ViewCube_PickPost = OnTopItem

    End Function


    ''' <summary>
    ''' Builds the same matrix as the GLU pick function on the current matrix: a deltax by deltay
    ''' window rectangle centred on (x, y) is mapped onto the whole clip volume. For viewport
    ''' 0,0,200,200, centre 100,100 and size 10, the translation is 0,0 and the scale is 20 in X and
    ''' Y.
    ''' </summary>
    Private Sub ViewCube_GluPickMatrix(ByVal x As Double, ByVal y As Double, ByVal deltax As Double, ByVal deltay As Double, ByVal viewport() As Integer)
        'OpenGLのgluPickMatrixに相当
        GlControl2.MakeCurrent()

        ' A zero or negative region size leaves the matrix unchanged, so the pick then covers the
        ' whole viewport.
        If (deltax <= 0.0 Or deltay <= 0.0) Then
            Exit Sub
        End If

        OpenTK.Graphics.OpenGL.GL.Translate((viewport(2) - 2 * (x - viewport(0))) / deltax, (viewport(3) - 2 * (y - viewport(1))) / deltay, 0)
        OpenTK.Graphics.OpenGL.GL.Scale(viewport(2) / deltax, viewport(3) / deltay, 1.0)


    End Sub

    ''' <summary>
    ''' Applies the cube's fixed orthographic projection: 12 units wide and high, with depth from
    ''' 0.001 to 20 from the eye. With selectsw 0 the projection matrix is reset first. Any other
    ''' value multiplies onto the current matrix, which the picking path relies on to keep the pick
    ''' matrix.
    ''' </summary>
    Private Sub ViewCube_SetProjectionTransform(ByVal selectsw As Integer)
        GlControl2.MakeCurrent()

        If selectsw = 0 Then
            OpenTK.Graphics.OpenGL.GL.MatrixMode(OpenTK.Graphics.OpenGL.MatrixMode.Projection)
            OpenTK.Graphics.OpenGL.GL.LoadIdentity()
        End If

        Dim proj As OpenTK.Matrix4d
        proj = OpenTK.Matrix4d.CreateOrthographic(12.0, 12.0, 0.001, 20.0)
        OpenTK.Graphics.OpenGL.GL.MultMatrix(proj)
    End Sub

    ''' <summary>
    ''' Resets the viewport to the full control and loads a look-at view built from the cube camera
    ''' fields, replacing any existing model-view matrix.
    ''' </summary>
    Private Sub ViewCube_SetModelViewTransform()
        GlControl2.MakeCurrent()
        OpenTK.Graphics.OpenGL.GL.Viewport(0, 0, GlControl2.Width, GlControl2.Height)

        Dim mview As OpenTK.Matrix4d
        mview = OpenTK.Matrix4d.LookAt(ViewCubeCameraPos, ViewCubeTargetPos, ViewCubeCameraUpVec)

        OpenTK.Graphics.OpenGL.GL.MatrixMode(OpenTK.Graphics.OpenGL.MatrixMode.Modelview)
        OpenTK.Graphics.OpenGL.GL.LoadIdentity()

        OpenTK.Graphics.OpenGL.GL.LoadMatrix(mview)
    End Sub

    ''' <summary>
    ''' Moves the cube camera to one of the preset directions around ViewCubeTargetPos, keeping its
    ''' current distance, with Z as up. DspNo is 1-based over rows of eight: the row sets the
    ''' elevation and the column sets the azimuth, each in 45 degree steps.
    ''' </summary>
    Private Sub ViewCube_CameraPos_Change(ByVal DspNo As Integer)

        Dim tmpVec3d As OpenTK.Vector3d

        tmpVec3d = OpenTK.Vector3d.Subtract(ViewCubeCameraPos, ViewCubeTargetPos)
        Dim distance As Double = tmpVec3d.Length

        ViewCubeCameraUpVec.X = 0#
        ViewCubeCameraUpVec.Y = 0#
        ViewCubeCameraUpVec.Z = 1#

        ViewCubeCameraPos.X = ViewCubeTargetPos.X + distance
        ViewCubeCameraPos.Y = ViewCubeTargetPos.Y
        ViewCubeCameraPos.Z = ViewCubeTargetPos.Z

        ' Int floors the division to give the row, and DivRem gives the column. For 21, (21-1)/8 =
        ' 2.5 floors to row 2 (elevation 90) and the remainder 4 gives azimuth 180. For 5, row 0
        ' and column 4 place the camera on the negative X side at the target's height.
        Dim IpRowel As Integer = Int((DspNo - 1) / 8)
        Dim IpColmn As Integer

        Math.DivRem(DspNo - 1, 8, IpColmn)

        Dim PhaseD As Double
        Dim PhaseA As Double


        PhaseD = 45 * IpRowel
        PhaseA = 45 * IpColmn

        ' Number 49 is handled separately to look from below. Using 270.01 instead of 270 keeps
        ' the view direction from lying exactly along the Z up vector.
        If DspNo = 49 Then
            PhaseD = 270.01
            PhaseA = 0
        End If

        ' Converts spherical to Cartesian: elevation PhaseD is measured from the XY plane, azimuth
        ' PhaseA from +X toward +Y, and the radius is the old camera distance. With distance 10,
        ' number 1 gives the offset (10, 0, 0).
        tmpVec3d.X = distance * Math.Cos(PhaseD * Math.PI / 180) * Math.Cos(PhaseA * Math.PI / 180)
        tmpVec3d.Y = distance * Math.Cos(PhaseD * Math.PI / 180) * Math.Sin(PhaseA * Math.PI / 180)
        tmpVec3d.Z = distance * Math.Sin(PhaseD * Math.PI / 180)

        ViewCubeCameraPos = ViewCubeTargetPos + tmpVec3d


    End Sub
    ''' <summary>
    ''' Handles both projection items: cameraType 1 matches the orthographic check and 0 matches the
    ''' perspective one. The type changes only when it differs from the clicked item, but both
    ''' cameras and projections are always reinitialized and redrawn.
    ''' </summary>
    Private Sub mnuViewCameraOrthographic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewCameraOrthographic.Click, mnuViewCameraPerspective.Click
        If sender.name = "mnuViewCameraOrthographic" Then
            If cameraType = 0 Then
                cameraType = 1
                mnuViewCameraOrthographic.Checked = True
                mnuViewCameraPerspective.Checked = False
            End If
        Else
            If cameraType = 1 Then
                cameraType = 0
                mnuViewCameraOrthographic.Checked = False
                mnuViewCameraPerspective.Checked = True
            End If
        End If

        cameraPos_init()
        OpenTK_updateLightPosition()
        SetProjectionTransform(0)
        GlControl1.Refresh()

        ViewCube_cameraPos_init()
        ViewCube_SetProjectionTransform(0)
        GlControl2.Refresh()


    End Sub

    ''' <summary>
    ''' Exactly one navigation item stays checked: all are cleared, then the clicked one is checked
    ''' and cameraNavi is set to 0, 1 or 2. Modes 0 and 2 also reset the main camera's up vector to
    ''' +Z after OpenTK_UpdatePositionUpward; mode 1 keeps the current up vector.
    ''' </summary>
    Private Sub mnuViewNaviOrbit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewNaviOrbit.Click, mnuViewNaviTrack.Click, mnuViewNaviTrackB.Click

        mnuViewNaviOrbit.Checked = False
        mnuViewNaviTrack.Checked = False
        mnuViewNaviTrackB.Checked = False
        If sender.name = "mnuViewNaviOrbit" Then
            cameraNavi = 0
            mnuViewNaviOrbit.Checked = True
            OpenTK_UpdatePositionUpward()
            cameraUpVec.X = 0.0#
            cameraUpVec.Y = 0.0#
            cameraUpVec.Z = 1.0#
        ElseIf sender.name = "mnuViewNaviTrack" Then
            cameraNavi = 1
            mnuViewNaviTrack.Checked = True
        Else
            cameraNavi = 2
            mnuViewNaviTrackB.Checked = True
            OpenTK_UpdatePositionUpward()
            cameraUpVec.X = 0.0#
            cameraUpVec.Y = 0.0#
            cameraUpVec.Z = 1.0#
        End If

    End Sub

    ''' <summary>
    ''' RotationCenterSw 0 centres rotation on targetPos and 1 centres it on targetPosZero. For 2,
    ''' RotationCenter is left as it was.
    ''' </summary>
    Private Sub mnuViewNaviRotCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewNaviRotCenterDisplay.Click, mnuViewNaviRotCenterObject.Click, mnuViewNaviRotCenterSelectPoint.Click

        If sender.name = "mnuViewNaviRotCenterDisplay" Then
            mnuViewNaviRotCenterDisplay.Checked = True
            mnuViewNaviRotCenterObject.Checked = False
            mnuViewNaviRotCenterSelectPoint.Checked = False
            RotationCenterSw = 0
            RotationCenter = targetPos
        ElseIf sender.name = "mnuViewNaviRotCenterObject" Then
            mnuViewNaviRotCenterDisplay.Checked = False
            mnuViewNaviRotCenterObject.Checked = True
            mnuViewNaviRotCenterSelectPoint.Checked = False
            RotationCenterSw = 1
            RotationCenter = targetPosZero
        Else
            mnuViewNaviRotCenterDisplay.Checked = False
            mnuViewNaviRotCenterObject.Checked = False
            mnuViewNaviRotCenterSelectPoint.Checked = True
            RotationCenterSw = 2

        End If
    End Sub

    ''' <summary>
    ''' Maps each fixed view to a preset number passed to both CameraPos_Change and
    ''' ViewCube_CameraPos_Change, so the model and the cube face the same direction: back 1, left
    ''' 3, front 5, right 7, top 21, bottom 49. The cube's selected part id is cleared before both
    ''' controls redraw.
    ''' </summary>
    Private Sub mnuViewFront_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewFront.Click, mnuViewBack.Click, mnuViewLeft.Click, mnuViewRight.Click, mnuViewTop.Click, mnuViewBottom.Click
        ' An unmatched sender leaves 0. In the cube math that gives row -1 and column -1, which is
        ' -45 degrees for both angles.
        Dim DspNo As Integer = 0

        If sender.name = "mnuViewFront" Then
            DspNo = 5
        ElseIf sender.name = "mnuViewBack" Then
            DspNo = 1
        ElseIf sender.name = "mnuViewLeft" Then
            DspNo = 3
        ElseIf sender.name = "mnuViewRight" Then
            DspNo = 7
        ElseIf sender.name = "mnuViewTop" Then
            DspNo = 21
        ElseIf sender.name = "mnuViewBottom" Then
            DspNo = 49
        End If

        CameraPos_Change(DspNo)
        OpenTK_updateLightPosition()
        ViewCube_CameraPos_Change(DspNo)
        ViewCube_SelectedPartId = 0

        GlControl1.Refresh()
        GlControl2.Refresh()
    End Sub

    ''' <summary>
    ''' Performs the same reinitialization as the projection-type handler without changing any
    ''' setting.
    ''' </summary>
    Private Sub mnuViewReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewReset.Click

        cameraPos_init()
        OpenTK_updateLightPosition()
        SetProjectionTransform(0)

        ViewCube_cameraPos_init()
        ViewCube_SetProjectionTransform(0)

        GlControl1.Refresh()
        GlControl2.Refresh()
    End Sub

    ''' <summary>
    ''' Each item toggles its own flag between 0 and 1, so fill and outline can both be on or both
    ''' be off. Only the model control redraws.
    ''' </summary>
    Private Sub mnuPolygonFill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPolygonFill.Click, mnuPolygonLine.Click
        If sender.name = "mnuPolygonFill" Then
            If polygonFill = 0 Then
                polygonFill = 1
                mnuPolygonFill.Checked = True
            Else
                polygonFill = 0
                mnuPolygonFill.Checked = False
            End If
        Else
            If polygonLine = 0 Then
                polygonLine = 1
                mnuPolygonLine.Checked = True
            Else
                polygonLine = 0
                mnuPolygonLine.Checked = False
            End If
        End If
        GlControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Each pick-mode handler sets MouseState, hides the tree view and the two buttons, and shows a
    ''' prompt in Label1 for the chosen mode.
    ''' </summary>
    Private Sub mnuPickParts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPickParts.Click
        MouseState = AsPltParts.MsState.PickVolume
        As_TreeView1.Visible = False
        Button1.Visible = False
        Button2.Visible = False

        Label1.Text = "部品単位で体積・重心を表示します。"
        Label1.Visible = True
    End Sub

    Private Sub mnuPickPartsPnt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPickPartsPnt.Click
        MouseState = AsPltParts.MsState.PickPntElevation
        As_TreeView1.Visible = False
        Button1.Visible = False
        Button2.Visible = False

        Label1.Text = "構成点の座標を表示します。"
        Label1.Visible = True
    End Sub

    Private Sub mnuPickLength_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPickLength.Click
        MouseState = AsPltParts.MsState.PickMeasureLength
        As_TreeView1.Visible = False
        Button1.Visible = False
        Button2.Visible = False

        Label1.Text = "2点間距離の1点目を選択してください。"
        Label1.Visible = True
    End Sub

    Private Sub mnuPickPartsLy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPickPartsLy.Click
        MouseState = AsPltParts.MsState.PickLayer
        As_TreeView1.Visible = False
        Button1.Visible = False
        Button2.Visible = False

        Label1.Text = "レイヤ単位で体積・重心を表示します。"
        Label1.Visible = True
    End Sub

    Private Sub mnuLightEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLightEdit.Click

    End Sub

#Region "メニュー選択項目の保存と復元"
    ''' <summary>
    ''' Loads the five view settings from the VB settings store under the application name and
    ''' section MenuViewSetting. It then applies them to the fields and menu checks using the same
    ''' rules as the click handlers.
    ''' </summary>
    Public Sub GetMenuViewSetting()

        Dim RegKey As String = "MenuViewSetting"
        ' A missing key comes back as the empty default, which VB's = treats as equal to Nothing.
        ' The current field value is then stored first, so Integer.Parse below reads a number
        ' instead of an empty string. A non-numeric stored value makes Integer.Parse throw
        ' FormatException.
        If GetSetting("IfcMaker_TALBEVEL", RegKey, "cameraType", "") = Nothing Then
            SaveSetting("IfcMaker_TALBEVEL", RegKey, "cameraType", cameraType.ToString)
        End If
        If GetSetting("IfcMaker_TALBEVEL", RegKey, "cameraNavi", "") = Nothing Then
            SaveSetting("IfcMaker_TALBEVEL", RegKey, "cameraNavi", cameraNavi.ToString)
        End If
        If GetSetting("IfcMaker_TALBEVEL", RegKey, "RotationCenterSw", "") = Nothing Then
            SaveSetting("IfcMaker_TALBEVEL", RegKey, "RotationCenterSw", RotationCenterSw.ToString)
        End If
        If GetSetting("IfcMaker_TALBEVEL", RegKey, "polygonFill", "") = Nothing Then
            SaveSetting("IfcMaker_TALBEVEL", RegKey, "polygonFill", polygonFill.ToString)
        End If
        If GetSetting("IfcMaker_TALBEVEL", RegKey, "polygonLine", "") = Nothing Then
            SaveSetting("IfcMaker_TALBEVEL", RegKey, "polygonLine", polygonLine.ToString)
        End If

        ' Any non-zero value selects orthographic, matching the click handler's use of 1.
        cameraType = Integer.Parse(GetSetting("IfcMaker_TALBEVEL", RegKey, "cameraType", ""))
        If cameraType = 0 Then
            mnuViewCameraOrthographic.Checked = False
            mnuViewCameraPerspective.Checked = True
        Else
            mnuViewCameraOrthographic.Checked = True
            mnuViewCameraPerspective.Checked = False
        End If

        ' Any value other than 0 or 1 falls to the last branch and is treated as mode 2.
        cameraNavi = Integer.Parse(GetSetting("IfcMaker_TALBEVEL", RegKey, "cameraNavi", ""))
        If cameraNavi = 0 Then
            mnuViewNaviOrbit.Checked = True
            mnuViewNaviTrack.Checked = False
            mnuViewNaviTrackB.Checked = False

            OpenTK_UpdatePositionUpward()
            cameraUpVec.X = 0.0#
            cameraUpVec.Y = 0.0#
            cameraUpVec.Z = 1.0#

        ElseIf cameraNavi = 1 Then
            mnuViewNaviOrbit.Checked = False
            mnuViewNaviTrack.Checked = True
            mnuViewNaviTrackB.Checked = False
        Else
            mnuViewNaviOrbit.Checked = False
            mnuViewNaviTrack.Checked = False
            mnuViewNaviTrackB.Checked = True

            OpenTK_UpdatePositionUpward()
            cameraUpVec.X = 0.0#
            cameraUpVec.Y = 0.0#
            cameraUpVec.Z = 1.0#
        End If

        RotationCenterSw = Integer.Parse(GetSetting("IfcMaker_TALBEVEL", RegKey, "RotationCenterSw", ""))
        If RotationCenterSw = 0 Then
            mnuViewNaviRotCenterDisplay.Checked = True
            mnuViewNaviRotCenterObject.Checked = False
            mnuViewNaviRotCenterSelectPoint.Checked = False
            RotationCenter = targetPos
        ElseIf RotationCenterSw = 1 Then
            mnuViewNaviRotCenterDisplay.Checked = False
            mnuViewNaviRotCenterObject.Checked = True
            mnuViewNaviRotCenterSelectPoint.Checked = False
            RotationCenter = targetPosZero
        Else
            mnuViewNaviRotCenterDisplay.Checked = False
            mnuViewNaviRotCenterObject.Checked = False
            mnuViewNaviRotCenterSelectPoint.Checked = True
        End If

        polygonFill = Integer.Parse(GetSetting("IfcMaker_TALBEVEL", RegKey, "polygonFill", ""))
        If polygonFill = 0 Then
            mnuPolygonFill.Checked = False
        Else
            mnuPolygonFill.Checked = True
        End If

        polygonLine = Integer.Parse(GetSetting("IfcMaker_TALBEVEL", RegKey, "polygonLine", ""))
        If polygonLine = 0 Then
            mnuPolygonLine.Checked = False
        Else
            mnuPolygonLine.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Writes the current five fields back as text, in the same section and keys that
    ''' GetMenuViewSetting reads.
    ''' </summary>
    Public Sub SaveMenuViewSetting()

        Dim RegKey As String = "MenuViewSetting"
        SaveSetting("IfcMaker_TALBEVEL", RegKey, "cameraType", cameraType.ToString)
        SaveSetting("IfcMaker_TALBEVEL", RegKey, "cameraNavi", cameraNavi.ToString)
        SaveSetting("IfcMaker_TALBEVEL", RegKey, "RotationCenterSw", RotationCenterSw.ToString)
        SaveSetting("IfcMaker_TALBEVEL", RegKey, "polygonFill", polygonFill.ToString)
        SaveSetting("IfcMaker_TALBEVEL", RegKey, "polygonLine", polygonLine.ToString)

    End Sub

#End Region

#Region "PartsVolumeクラス"
    ''' <summary>
    ''' Holds a name string, a double and a vector together. Both constructors set every field.
    ''' </summary>
    Private Class PartsVolume
        Public Nm As String
        Public Vv As Double
        Public Gp As OpenTK.Vector3d
        Public Sub New()
            Nm = ""
            Vv = 0.0
            ' Vector3d is a structure, so assigning Nothing resets it to all-zero components
            ' before the explicit assignments.
            Gp = Nothing
            Gp.X = 0.0
            Gp.Y = 0.0
            Gp.Z = 0.0
        End Sub


        Public Sub New(ByVal newV As Double, ByVal newX As Double, ByVal newY As Double, ByVal newZ As Double, ByVal newNm As String)
            Vv = newV
            Gp = Nothing
            Gp.X = newX
            Gp.Y = newY
            Gp.Z = newZ
            Nm = newNm
        End Sub

    End Class
#End Region

#Region "ViewOrderクラス"
    Private Class ViewOrder
        Public LN As Integer
        Public Gp As OpenTK.Vector3d
        Public DT As Double
        Public Sub New()
            LN = 0
            Gp = Nothing
            Gp.X = 0.0
            Gp.Y = 0.0
            Gp.Z = 0.0
            DT = 0.0
        End Sub

        ''' <summary>
        ''' Parameters map in order to LN, the three components of Gp, and DT.
        ''' </summary>
        Public Sub New(ByVal _LN As Integer, ByVal _X As Double, ByVal _Y As Double, ByVal _Z As Double, ByVal _DT As Double)
            LN = _LN
            Gp = Nothing
            Gp.X = _X
            Gp.Y = _Y
            Gp.Z = _Z
            DT = _DT
        End Sub

    End Class
#End Region



End Class
