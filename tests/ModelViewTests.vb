Imports System.Reflection
Imports OpenTK

''' <summary>
''' The 3D view in the main window under Xvfb, showing what its モデル表示 button builds:
''' buffers, camera, layer tree, picking and the navigation rules behind the mouse.
''' </summary>
Public Class ModelViewTests
    ''' <summary>
    ''' View is the program's default ModelView instance, so every test reads the same form. The
    ''' constructor below refills it through ShowModel before each fact, because xUnit builds a new
    ''' test class instance per test.
    ''' </summary>
    Private ReadOnly View As ModelView = IfcMakerTALBEVEL.My.MyProject.Forms.ModelView
    ''' <summary>
    ''' Evaluating MainWindow in the initializer shows the main window, if needed, before the
    ''' constructor's ShowModel uses it.
    ''' </summary>
    Private ReadOnly Main As MainForm = MainWindow()
    ''' <summary>
    ''' These are the parts the view holds after モデル表示, read from its private PltParts field, so the
    ''' tests compare the view's buffers with the same objects it drew.
    ''' </summary>
    Private ReadOnly Model As AsPltParts

    ' An L-block (several layers) and a free-form block 20 m beside it.
    Public Sub New()
        ' PlaceX 20 keeps this block clear of the L-block, so nothing in front of it can catch a
        ' pick ray aimed at it.
        Dim ab As New ArbBlock With {.Name = "A2", .PlaceX = 20.0, .clR = 100, .clG = 150, .clB = 200, .clA = 1.0}
        ' PickPointFindsTheCornerUnderTheMouse expects a top corner at (20, 0, 3), so with this 4
        ' × 2 outline the block's top stands at Z = 3.
        ab.ABK.L = 3.0 : ab.ABK.Hk = 0
        For Each p In {New Vector2d(0, 0), New Vector2d(4, 0), New Vector2d(4, 2), New Vector2d(0, 2)}
            ab.ABK.Pnt.Add(New ArbBlockPoint With {.X = p.X, .Y = p.Y})
        Next
        Model = ShowModel({LBlock("L1", 2.0), ab})
    End Sub

    ''' <summary>
    ''' b is the width; passing 0 gives the empty value that BlockWithAnEmptyValueIsListedAndLeftOut
    ''' expects モデル表示 to reject under 基本条件-幅.
    ''' </summary>
    Private Shared Function LBlock(name As String, b As Double) As LBlock
        Dim lb As New LBlock With {.Name = name, .clR = 192, .clG = 192, .clB = 192, .clA = 1.0}
        With lb.LBK
            .B = b : .L = 10.0 : .H = 2.5 : .Sf = 0.3 : .Bp = 0.3 : .Hn = 0.2 : .FhTL = 0.5 : .FhT = 0.5 : .nF = 1
        End With
        lb.F.FTp = 2
        lb.U.NZ.Add(New NakaUraZai With {.Name = "裏込"})
        ' SlT belongs to the single 裏込 entry just added, so index 0 is that entry.
        lb.U.NZ(0).SlT.Add(2.2)
        Return lb
    End Function

    ''' <summary>
    ''' Reads a private instance field of the view by name; a misspelled name makes GetField return
    ''' Nothing, and the call then throws instead of yielding a value.
    ''' </summary>
    Private Function Field(name As String) As Object
        Return GetType(ModelView).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(View)
    End Function

    ''' <summary>
    ''' As_TreeView1 is read as a property, not a field, because VB compiles a WithEvents control
    ''' field into a property.
    ''' </summary>
    Private Function Tree() As TreeView
        Return GetType(ModelView).GetProperty("As_TreeView1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(View)
    End Function

    Private Sub SetField(name As String, value As Object)
        GetType(ModelView).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(View, value)
    End Sub

    ''' <summary>
    ''' MethodInfo.Invoke writes ByRef results back into args, which
    ''' UnProjectReturnsAPointAtZeroHeight and ScreenOf rely on to read outputs.
    ''' </summary>
    Private Function Invoke(name As String, ParamArray args() As Object) As Object
        Return GetType(ModelView).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(View, args)
    End Function

    <Fact>
    Public Sub ViewInitFillsBuffersWithEveryTriangleByLayer()
        Dim plt As AsPltParts = Model

        ' face_p holds three points per triangle, so 36 points give 12 triangles; the total buffer
        ' count is in triangles, while the per-layer counts checked below are in points.
        Dim triangles As Integer = plt.Item.Sum(Function(it) it.face_p.Count) \ 3
        Assert.True(plt.Layer.Count > 2)
        Assert.Equal(triangles, CInt(Field("Vbo_PolygonAllCount")))
        Dim st() As Integer = Field("Vbo_PolygonLayerStIdx")
        Dim cnt() As Integer = Field("Vbo_PolygonLayerCount")
        Dim itemIdx() As Integer = Field("Vbo_PolygonItemIndex")
        ' LayerNo is 1-based but the buffer arrays are 0-based, so array slot ly belongs to
        ' LayerNo ly + 1.
        For ly As Integer = 0 To plt.Layer.Count - 1
            ' n copies ly so that the lambda captures this iteration's value rather than the loop
            ' variable.
            Dim n As Integer = ly
            Assert.Equal(plt.Item.Where(Function(it) it.LayerNo = n + 1).Sum(Function(it) it.face_p.Count), cnt(ly))
            ' Each layer's range st..st+cnt-1 must map, through Vbo_PolygonItemIndex, only to
            ' items of that layer; this proves the buffer is grouped by layer.
            For k As Integer = st(ly) To st(ly) + cnt(ly) - 1
                Assert.Equal(ly + 1, plt.Item(itemIdx(k)).LayerNo)
            Next
        Next
        ' The outline buffer is counted in face_l points, not in segments.
        Assert.Equal(plt.Item.Sum(Function(it) it.face_l.Count), CInt(Field("Vbo_OutLineAllCount")))
    End Sub

    <Fact>
    Public Sub CameraLooksAtTheBoxCentreFromOutside()
        Dim plt As AsPltParts = Model

        Dim pts = plt.Item.SelectMany(Function(it) it.face_p).ToList()
        ' These are the corners of the axis-aligned box around every drawn point of both blocks.
        Dim lo As New Vector3d(pts.Min(Function(p) p.X), pts.Min(Function(p) p.Y), pts.Min(Function(p) p.Z))
        Dim hi As New Vector3d(pts.Max(Function(p) p.X), pts.Max(Function(p) p.Y), pts.Max(Function(p) p.Z))
        Dim target As Vector3d = Field("targetPos")
        Dim cam As Vector3d = Field("cameraPos")
        Assert.True(((lo + hi) * 0.5 - target).Length < 0.000001)
        ' The camera must be outside the box on at least one of these sides: below it in X or Y,
        ' or above its top.
        Assert.True(cam.X < lo.X Or cam.Y < lo.Y Or cam.Z > hi.Z)
        Assert.Equal(target, CType(Field("RotationCenter"), Vector3d))
    End Sub

    <Fact>
    Public Sub LayerTreeListsEachBlocksLayers()
        Dim plt As AsPltParts = Model

        Dim tv As TreeView = Tree()
        ' Root nodes follow the order of the blocks given to ShowModel.
        Assert.Equal({"L1", "A2"}, tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Dim children = tv.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).ToList()
        ' Flattened across blocks, the child nodes must list the layers in exactly plt.Layer
        ' order.
        Assert.Equal(plt.Layer.Select(Function(l) l.Name).ToArray(), children.Select(Function(n) n.Text).ToArray())
        Assert.Equal(1, CInt(tv.Nodes(0).Tag))
        Assert.True(children.All(Function(n) n.Checked))
        Assert.True(tv.Visible)
    End Sub

    ' モデル表示 lists a block with an empty value, naming it and the field, and leaves it out.
    <Fact>
    Public Sub BlockWithAnEmptyValueIsListedAndLeftOut()
        ' This adds to the project the constructor already built, so L3 becomes the third block,
        ' and モデル表示 runs again.
        Main.TALBEVELData.bi.Add(LBlock("L3", 0.0))
        Ui.Menu("Button1_Click")

        ' ErrorLayer holds one flag per block, and only the zero-width block is flagged.
        Assert.Equal({False, False, True}, Main.ErrorLayer.ToArray())
        Assert.Equal({"L1", "A2"}, Tree().Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Assert.Contains("〇L3" & Environment.NewLine & "・「0 < N」になるように入力してください" & Environment.NewLine & "基本条件-幅", Main.errorMB.message3)
        Assert.True(Main.errorMB.Visible)
        Main.errorMB.Close()
    End Sub

    ' A click on a layer's check box hides the layer: under Mono it comes as AfterCheck ByMouse,
    ' often where HitTest does not report the state image. A check the program sets is no click.
    <Fact>
    Public Sub CheckBoxClickHidesTheLayer()
        Dim plt As AsPltParts = Model
        Dim node As TreeNode = Tree().Nodes(0).Nodes(0)
        ' A programmatic uncheck raises AfterCheck without ByMouse, and the assert below shows it
        ' must leave Dispflag untouched.
        node.Checked = False
        Assert.True(plt.Layer(0).Dispflag)

        ' OnAfterCheck is protected, so it is invoked by reflection to raise the ByMouse event
        ' Mono sends.
        GetType(TreeView).GetMethod("OnAfterCheck", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tree(), {New TreeViewEventArgs(node, TreeViewAction.ByMouse)})

        Assert.False(plt.Layer(0).Dispflag)
        Assert.True(plt.Layer(1).Dispflag)
        ' Unchecking one layer also unchecks its block's node, even though Layer(1) stays
        ' displayed.
        Assert.False(Tree().Nodes(0).Checked)
    End Sub

    <Fact>
    Public Sub PickRayThroughAPartsCentreFindsIt()
        Dim plt As AsPltParts = Model
        ' In PickVolume mode, PltParts_Picking selects whole parts and stores the part's index in
        ' SelPartsIdx.
        SetField("MouseState", CInt(AsPltParts.MsState.PickVolume))

        ' The free-form block stands alone, so nothing hides its centre; the screen corner is empty.
        Dim last As Integer = plt.Item.Count - 1
        Dim win() As Double = ScreenOf(plt.Item(last).g)
        ' ScreenOf returns y counted down from the top, which is what MouseEventArgs carries.
        Invoke("PltParts_Picking", New MouseEventArgs(MouseButtons.None, 0, CInt(win(0)), CInt(win(1)), 0))
        Assert.Equal(last, CInt(Field("SelPartsIdx")))

        Invoke("PltParts_Picking", New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
        ' A click that hits no part leaves SelPartsIdx at -1.
        Assert.Equal(-1, CInt(Field("SelPartsIdx")))
    End Sub

    <Fact>
    Public Sub PickPointFindsTheCornerUnderTheMouse()
        Dim plt As AsPltParts = Model
        SetField("MouseState", CInt(AsPltParts.MsState.PickPntElevation))
        Dim last As Integer = plt.Item.Count - 1
        ' The free-form block's near top corner, seen from the start view (-X, -Y, above).
        Dim corner As New Vector3d(20, 0, 3)

        ' The point is moved 0.05 into the block (+X, +Y, down) so the ray lands on the block
        ' itself, and picking must still snap to the corner.
        Dim win() As Double = ScreenOf(corner + New Vector3d(0.05, 0.05, -0.05))
        Invoke("PltParts_Picking", New MouseEventArgs(MouseButtons.None, 0, CInt(win(0)), CInt(win(1)), 0))

        Assert.Equal(last, CInt(Field("SelPntIdxParts")))
        ' SelPntIdx indexes face_p of the part named by SelPntIdxParts.
        Assert.True((plt.Item(last).face_p(CInt(Field("SelPntIdx"))) - corner).Length < 0.000001)
        ' The view's next paint would draw the point's label with WPF, which Mono can't load.
        SetField("MouseState", CInt(AsPltParts.MsState.None))
    End Sub

    <Fact>
    Public Sub UnProjectReturnsAPointAtZeroHeight()
        Dim p As New Vector3d(1.0, 2.0, 0.0)
        Dim win() As Double = ScreenOf(p)
        Dim mv(15) As Double, pr(15) As Double, vp(3) As Integer
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ModelviewMatrix, mv)
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ProjectionMatrix, pr)
        Graphics.OpenGL.GL.GetInteger(Graphics.OpenGL.GetPName.Viewport, vp)

        ' The project step gives y down, but GL wants y up, so it is flipped: with a viewport 600
        ' high, 100 becomes 500. The three trailing zeros are ByRef outputs.
        Dim args() As Object = {win(0), vp(3) - win(1), win(2), mv, pr, vp, 0.0, 0.0, 0.0}
        Invoke("OpenTK_GluUnProject", args)

        Assert.True((New Vector3d(args(6), args(7), args(8)) - p).Length < 0.0001)
    End Sub

    <Fact>
    Public Sub OrbitTurnsAboutTheTargetStopsShortOfThePoleAndZooms()
        ' Mode 0 is cleared so that OpenTK_UpdateCameraPosition runs the orbit path this test
        ' names.
        SetField("cameraNavi", 0)
        Dim target As Vector3d = Field("targetPos")
        Dim dist As Double = (CType(Field("cameraPos"), Vector3d) - target).Length

        SetField("thetaDelta", Math.PI / 2)
        ' -10 rad is far past the pole, so the update must clamp the angle rather than wrap over
        ' the top.
        SetField("phiDelta", -10.0)
        SetField("drawScale", 0.5)
        Invoke("OpenTK_UpdateCameraPosition")

        Dim offset As Vector3d = CType(Field("cameraPos"), Vector3d) - CType(Field("targetPos"), Vector3d)
        Assert.Equal(target, CType(Field("targetPos"), Vector3d))
        ' A drawScale of 0.5 halves the distance, so a start of 40 ends at 20 with the target
        ' unmoved.
        Assert.Equal(dist * 0.5, offset.Length, 6)
        ' The clamp keeps the camera just short of straight above, with an offset direction whose
        ' Z part lies between 0.99999 and 1.
        Assert.True(offset.Z / offset.Length < 1.0 And offset.Z / offset.Length > 0.99999)
        ' The update consumes the pending scale and turn, resetting them so the next update does
        ' not apply them again.
        Assert.Equal(1.0, CDbl(Field("drawScale")))
        Assert.Equal(0.0, CDbl(Field("thetaDelta")))
    End Sub

    <Fact>
    Public Sub PresetViewKeepsTheDistance()
        Dim target As Vector3d = Field("targetPos")
        Dim dist As Double = (CType(Field("cameraPos"), Vector3d) - target).Length

        ' 5 is 前 (front, from -X); 21 is 上 (top).
        Invoke("CameraPos_Change", 5)
        Dim front As Vector3d = CType(Field("cameraPos"), Vector3d) - target
        Invoke("CameraPos_Change", 21)
        Dim top As Vector3d = CType(Field("cameraPos"), Vector3d) - target

        ' Both presets keep the start distance, placing the camera on -X for front and on +Z for
        ' top.
        Assert.True((front - New Vector3d(-dist, 0, 0)).Length < 0.000001)
        Assert.True((top - New Vector3d(0, 0, dist)).Length < 0.000001)
    End Sub

    <Fact>
    Public Sub RotationCentreMarkDrawsWithoutGLError()
        ' This loads the view's matrices into GL before the mark is drawn with them.
        Invoke("SetModelViewTransform")
        ' Debian's OpenTK throws on a GL error (a Begin inside a Begin here).
        Invoke("DrawRotationCenterPoint", CType(Field("RotationCenter"), Vector3d), 8.0)
    End Sub

    ' Screen position (y down) of a world point with the view's own matrices.
    Private Function ScreenOf(p As Vector3d) As Double()
        ' Setting the transform first makes the GL queries below return the view's own modelview,
        ' projection and viewport.
        Invoke("SetModelViewTransform")
        Dim mv(15) As Double, pr(15) As Double, vp(3) As Integer
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ModelviewMatrix, mv)
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ProjectionMatrix, pr)
        Graphics.OpenGL.GL.GetInteger(Graphics.OpenGL.GetPName.Viewport, vp)
        Dim win(2) As Double
        ' win is filled in place with window x, y and depth; the depth is what
        ' UnProjectReturnsAPointAtZeroHeight passes back.
        Invoke("OpenTK_GluProject", p.X, p.Y, p.Z, mv, pr, vp, win)
        Return win
    End Function
End Class
