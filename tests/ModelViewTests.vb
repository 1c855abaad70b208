Imports System.Reflection
Imports OpenTK

''' <summary>
''' The 3D view (issue 7) on a shown ModelView under Xvfb: buffers, camera, layer tree, picking and
''' the navigation rules behind the mouse.
''' </summary>
Public Class ModelViewTests
    Implements IDisposable

    Private ReadOnly View As ModelView

    Public Sub New()
        View = New ModelView()
        View.Show()
        Application.DoEvents()
    End Sub

    ' Hidden, not disposed: its Disposed handler frees GL buffers after the GL control (and its
    ' context) is gone.
    Public Sub Dispose() Implements IDisposable.Dispose
        View.Hide()
    End Sub

    ' An L-block (several layers) and a free-form block 20 m beside it, built the way
    ' Create3DModel and the tree's model node build them.
    Private Shared Function BuildModel() As AsPltParts
        Dim lb As New LBlockM With {.Name = "L1", .B = 2.0, .L = 10.0, .H = 2.5, .Sf = 0.3, .Bp = 0.3, .Hn = 0.2,
                                    .FhBh = 0.0, .FhTL = 0.5, .FhT = 0.5, .nF = 1, .clR = 192, .clG = 192, .clB = 192, .clA = 1.0}
        lb.Ls(1) = -lb.FhT
        lb.Ls(0) = (lb.L - lb.Ls(1)) / 2 - lb.FhT
        Dim ab As New ArbBlockM With {.Name = "A2", .L = 3.0, .clR = 100, .clG = 150, .clB = 200, .clA = 1.0}
        ab.PlaceP = New Vector3d(20.0, 0.0, 0.0)
        ab.Pnt.AddRange({New Vector3d(0, 0, 0), New Vector3d(4, 0, 0), New Vector3d(4, 2, 0), New Vector3d(0, 2, 0)})

        Dim plt As New AsPltParts
        Dim blocks() As TalbevelBlockInfo = {lb, ab}
        For i As Integer = 0 To blocks.Length - 1
            plt.Block.Add(New CBlock(i + 1, blocks(i).Name))
            blocks(i).Make3DModel(plt, 0)
        Next
        plt.RemoveEmptyLayer()
        plt.SetLayerColor()
        plt.MakeFace()
        plt.CalVolume()
        Return plt
    End Function

    Private Function Field(name As String) As Object
        Return GetType(ModelView).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(View)
    End Function

    Private Function Tree() As TreeView
        Return GetType(ModelView).GetProperty("As_TreeView1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(View)
    End Function

    Private Sub SetField(name As String, value As Object)
        GetType(ModelView).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(View, value)
    End Sub

    Private Function Invoke(name As String, ParamArray args() As Object) As Object
        Return GetType(ModelView).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(View, args)
    End Function

    Private Function Show(plt As AsPltParts) As AsPltParts
        View.GetPltParts(plt)
        View.ViewInit()
        Application.DoEvents()
        Return plt
    End Function

    <Fact>
    Public Sub ViewInitFillsBuffersWithEveryTriangleByLayer()
        Dim plt As AsPltParts = Show(BuildModel())

        Dim triangles As Integer = plt.Item.Sum(Function(it) it.face_p.Count) \ 3
        Assert.True(plt.Layer.Count > 2)
        Assert.Equal(triangles, CInt(Field("Vbo_PolygonAllCount")))
        Dim st() As Integer = Field("Vbo_PolygonLayerStIdx")
        Dim cnt() As Integer = Field("Vbo_PolygonLayerCount")
        Dim itemIdx() As Integer = Field("Vbo_PolygonItemIndex")
        For ly As Integer = 0 To plt.Layer.Count - 1
            Dim n As Integer = ly
            Assert.Equal(plt.Item.Where(Function(it) it.LayerNo = n + 1).Sum(Function(it) it.face_p.Count), cnt(ly))
            For k As Integer = st(ly) To st(ly) + cnt(ly) - 1
                Assert.Equal(ly + 1, plt.Item(itemIdx(k)).LayerNo)
            Next
        Next
        Assert.Equal(plt.Item.Sum(Function(it) it.face_l.Count), CInt(Field("Vbo_OutLineAllCount")))
    End Sub

    <Fact>
    Public Sub CameraLooksAtTheBoxCentreFromOutside()
        Dim plt As AsPltParts = Show(BuildModel())

        Dim pts = plt.Item.SelectMany(Function(it) it.face_p).ToList()
        Dim lo As New Vector3d(pts.Min(Function(p) p.X), pts.Min(Function(p) p.Y), pts.Min(Function(p) p.Z))
        Dim hi As New Vector3d(pts.Max(Function(p) p.X), pts.Max(Function(p) p.Y), pts.Max(Function(p) p.Z))
        Dim target As Vector3d = Field("targetPos")
        Dim cam As Vector3d = Field("cameraPos")
        Assert.True(((lo + hi) * 0.5 - target).Length < 0.000001)
        Assert.True(cam.X < lo.X Or cam.Y < lo.Y Or cam.Z > hi.Z)
        Assert.Equal(target, CType(Field("RotationCenter"), Vector3d))
    End Sub

    <Fact>
    Public Sub EmptyModelShowsWithoutBuffers()
        Show(New AsPltParts)

        Assert.Equal(0, CInt(Field("Vbo_PolygonAllCount")))
        Assert.False(Tree().Visible)
        Dim cam As Vector3d = Field("cameraPos")
        Assert.False(Double.IsNaN(cam.X))
    End Sub

    <Fact>
    Public Sub LayerTreeListsEachBlocksLayers()
        Dim plt As AsPltParts = Show(BuildModel())

        Dim tv As TreeView = Tree()
        Assert.Equal({"L1", "A2"}, tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        Dim children = tv.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).ToList()
        Assert.Equal(plt.Layer.Select(Function(l) l.Name).ToArray(), children.Select(Function(n) n.Text).ToArray())
        Assert.Equal(1, CInt(tv.Nodes(0).Tag))
        Assert.True(children.All(Function(n) n.Checked))
        Assert.True(tv.Visible)
    End Sub

    <Fact>
    Public Sub PickRayThroughAPartsCentreFindsIt()
        Dim plt As AsPltParts = Show(BuildModel())
        SetField("MouseState", CInt(AsPltParts.MsState.PickVolume))

        ' The free-form block stands alone, so nothing hides its centre; the screen corner is empty.
        Dim last As Integer = plt.Item.Count - 1
        Dim win() As Double = ScreenOf(plt.Item(last).g)
        Invoke("PltParts_Picking", New MouseEventArgs(MouseButtons.None, 0, CInt(win(0)), CInt(win(1)), 0))
        Assert.Equal(last, CInt(Field("SelPartsIdx")))

        Invoke("PltParts_Picking", New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
        Assert.Equal(-1, CInt(Field("SelPartsIdx")))
    End Sub

    <Fact>
    Public Sub PickPointFindsTheCornerUnderTheMouse()
        Dim plt As AsPltParts = Show(BuildModel())
        SetField("MouseState", CInt(AsPltParts.MsState.PickPntElevation))
        Dim last As Integer = plt.Item.Count - 1
        ' The free-form block's near top corner, seen from the start view (-X, -Y, above).
        Dim corner As New Vector3d(20, 0, 3)

        Dim win() As Double = ScreenOf(corner + New Vector3d(0.05, 0.05, -0.05))
        Invoke("PltParts_Picking", New MouseEventArgs(MouseButtons.None, 0, CInt(win(0)), CInt(win(1)), 0))

        Assert.Equal(last, CInt(Field("SelPntIdxParts")))
        Assert.True((plt.Item(last).face_p(CInt(Field("SelPntIdx"))) - corner).Length < 0.000001)
    End Sub

    <Fact>
    Public Sub UnProjectReturnsAPointAtZeroHeight()
        Show(BuildModel())
        Dim p As New Vector3d(1.0, 2.0, 0.0)
        Dim win() As Double = ScreenOf(p)
        Dim mv(15) As Double, pr(15) As Double, vp(3) As Integer
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ModelviewMatrix, mv)
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ProjectionMatrix, pr)
        Graphics.OpenGL.GL.GetInteger(Graphics.OpenGL.GetPName.Viewport, vp)

        Dim args() As Object = {win(0), vp(3) - win(1), win(2), mv, pr, vp, 0.0, 0.0, 0.0}
        Invoke("OpenTK_GluUnProject", args)

        Assert.True((New Vector3d(args(6), args(7), args(8)) - p).Length < 0.0001)
    End Sub

    <Fact>
    Public Sub OrbitTurnsAboutTheTargetStopsShortOfThePoleAndZooms()
        Show(BuildModel())
        SetField("cameraNavi", 0)
        Dim target As Vector3d = Field("targetPos")
        Dim dist As Double = (CType(Field("cameraPos"), Vector3d) - target).Length

        SetField("thetaDelta", Math.PI / 2)
        SetField("phiDelta", -10.0)
        SetField("drawScale", 0.5)
        Invoke("OpenTK_UpdateCameraPosition")

        Dim offset As Vector3d = CType(Field("cameraPos"), Vector3d) - CType(Field("targetPos"), Vector3d)
        Assert.Equal(target, CType(Field("targetPos"), Vector3d))
        Assert.Equal(dist * 0.5, offset.Length, 6)
        Assert.True(offset.Z / offset.Length < 1.0 And offset.Z / offset.Length > 0.99999)
        Assert.Equal(1.0, CDbl(Field("drawScale")))
        Assert.Equal(0.0, CDbl(Field("thetaDelta")))
    End Sub

    <Fact>
    Public Sub PresetViewKeepsTheDistance()
        Show(BuildModel())
        Dim target As Vector3d = Field("targetPos")
        Dim dist As Double = (CType(Field("cameraPos"), Vector3d) - target).Length

        ' 5 is 前 (front, from -X); 21 is 上 (top).
        Invoke("CameraPos_Change", 5)
        Dim front As Vector3d = CType(Field("cameraPos"), Vector3d) - target
        Invoke("CameraPos_Change", 21)
        Dim top As Vector3d = CType(Field("cameraPos"), Vector3d) - target

        Assert.True((front - New Vector3d(-dist, 0, 0)).Length < 0.000001)
        Assert.True((top - New Vector3d(0, 0, dist)).Length < 0.000001)
    End Sub

    <Fact>
    Public Sub RotationCentreMarkDrawsWithoutGLError()
        Show(BuildModel())
        Invoke("SetModelViewTransform")
        ' Debian's OpenTK throws on a GL error (a Begin inside a Begin here).
        Invoke("DrawRotationCenterPoint", CType(Field("RotationCenter"), Vector3d), 8.0)
    End Sub

    ' Screen position (y down) of a world point with the view's own matrices.
    Private Function ScreenOf(p As Vector3d) As Double()
        Invoke("SetModelViewTransform")
        Dim mv(15) As Double, pr(15) As Double, vp(3) As Integer
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ModelviewMatrix, mv)
        Graphics.OpenGL.GL.GetDouble(Graphics.OpenGL.GetPName.ProjectionMatrix, pr)
        Graphics.OpenGL.GL.GetInteger(Graphics.OpenGL.GetPName.Viewport, vp)
        Dim win(2) As Double
        Invoke("OpenTK_GluProject", p.X, p.Y, p.Z, mv, pr, vp, win)
        Return win
    End Function
End Class
