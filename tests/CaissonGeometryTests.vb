''' <summary>
''' Caisson parts as the program makes them: a caisson shown by the main window's モデル表示 button
''' (DataToModel, the input check, Create3DModel with CaissonM.Make3DModel, colours, faces, volumes).
''' </summary>
Public Class CaissonGeometryTests

    ' B 10, L 12, H 8, no footing: the outer box is 960.
    Private Const Box As Double = 960.0

    ''' <summary>
    ''' Three fill layers 3.4, 2.5 and 1.5 thick fill H − Bp = 7.4; 鉢巻 0.3 on the outer walls,
    ''' 0.15 on the partitions, 0.8 high, haunch 0.4, top 0.5 below the caisson top.
    ''' </summary>
    Private Shared Function NewCaisson(nB As Integer, nL As Integer, khsw As Integer, hmksw As Integer, hn As Double) As Caisson
        Dim c As New Caisson
        c.Name = "C1"
        c.CK.B = 10 : c.CK.L = 12 : c.CK.H = 8
        c.CK.Sf = 0.5 : c.CK.Sb = 0.5 : c.CK.Sl = 0.4 : c.CK.Sr = 0.4
        c.CK.Kb = 0.3 : c.CK.Kl = 0.2 : c.CK.Bp = 0.6 : c.CK.Hn = hn
        c.CS.nB = nB : c.CS.nL = nL
        For i As Integer = 1 To nB
            c.CS.Bs.Add((10 - 1.0 - 0.3 * (nB - 1)) / nB)
        Next
        For i As Integer = 1 To nL
            c.CS.Ls.Add((12 - 0.8 - 0.2 * (nL - 1)) / nL)
        Next
        c.F.FTp = 4
        Dim th() As Double = {3.4, 2.5, 1.5}
        Dim nm() As String = {"上層", "中層", "下層"}
        For j As Integer = 0 To 2
            Dim z As New NakaUraZai
            z.Name = nm(j)
            z.R = 10 * j : z.G = 100 : z.B = 200
            For i As Integer = 1 To nB
                z.SlT.Add(th(j))
            Next
            c.N.NZ.Add(z)
        Next
        c.H.KHSw = khsw
        c.H.HmKSw = hmksw
        c.H.Sf = 0.3 : c.H.Sb = 0.3 : c.H.Sl = 0.3 : c.H.Sr = 0.3
        c.H.Kl = 0.15 : c.H.Kb = 0.15
        c.H.S = 0.4 : c.H.H = 0.8 : c.H.Z = 0.5
        Return c
    End Function

    Private Shared Function Vol(p As AsPltParts, name As String) As Double
        Dim i As Integer = p.Layer.FindIndex(Function(l) l.Name.Trim() = name)
        Assert.True(i >= 0, name)
        Return p.LayerVolume(i)
    End Function

    ' One and several chambers, with and without 鉢巻, with the whole-interior fill (HmKSw 1), and a
    ' vertical haunch wider than the two widenings of a corner together.
    <Theory>
    <InlineData(1, 1, 0, 0, 0.25)>
    <InlineData(3, 2, 0, 0, 0.25)>
    <InlineData(1, 1, 1, 0, 0.25)>
    <InlineData(3, 2, 1, 0, 0.25)>
    <InlineData(3, 2, 1, 1, 0.25)>
    <InlineData(1, 1, 1, 0, 0.7)>
    Public Sub BodyFillAndWideningMakeTheOuterBox(nB As Integer, nL As Integer, khsw As Integer, hmksw As Integer, hn As Double)
        Dim p As AsPltParts = ShowModel({NewCaisson(nB, nL, khsw, hmksw, hn)})
        For Each it As ElementInfo In p.Item
            Assert.True(it.vol > 0)
        Next
        Assert.Equal(Box, p.LayerVolume.Sum(), 6)
        For Each n As String In {"上層", "中層", "下層"}
            Assert.True(Vol(p, n) > 0, n)
        Next
        Assert.Equal(khsw = 1, p.Layer.Exists(Function(l) l.Name.StartsWith("鉢巻部")))
    End Sub

    ' The fill fills the chamber (cut by the vertical haunches) band by band; the lowest band
    ' leaves out the base slab's horizontal haunches and corner pyramids.
    <Fact>
    Public Sub PlainCaissonFillsItsChamberByLayer()
        Dim p As AsPltParts = ShowModel({NewCaisson(1, 1, 0, 0, 0.25)})
        Dim area As Double = 9.0 * 11.2 - 4 * 0.25 * 0.25 / 2
        Assert.Equal(area * 3.4, Vol(p, "上層"), 6)
        Assert.Equal(area * 2.5, Vol(p, "中層"), 6)
        Assert.Equal(area * 1.5 - Vol(p, "水平ハンチ") - Vol(p, "隅角ハンチ"), Vol(p, "下層"), 6)
        Dim l As CLayer = p.Layer.Find(Function(x) x.Name = "下層")
        Assert.Equal({20, 100, 200}, {l.cR, l.cG, l.cB})
    End Sub

    ' The widening is T thick along each wall, clear of the vertical haunches; the haunch under it is
    ' a triangle T by S; the fill of the top band gives up exactly what the 鉢巻 takes.
    <Fact>
    Public Sub HachimakiTakesItsBandOutOfTheFill()
        Dim p As AsPltParts = ShowModel({NewCaisson(1, 1, 1, 0, 0.25)})
        Dim ring As Double = 9.0 * 11.2 - 8.4 * 10.6 - 4 * 0.25 * 0.25 / 2
        Assert.Equal(ring * 0.8, Vol(p, "鉢巻部－拡幅"), 6)
        Assert.Equal(0.3 * 0.4 / 2 * (2 * (11.2 - 0.6) + 2 * (9.0 - 0.6)), Vol(p, "鉢巻部－水平ハンチ"), 6)
        Assert.True(Vol(p, "鉢巻部－隅角ハンチ") > 0)
        Dim area As Double = 9.0 * 11.2 - 4 * 0.25 * 0.25 / 2
        Assert.Equal(area * 3.4 - Vol(p, "鉢巻部－拡幅") - Vol(p, "鉢巻部－水平ハンチ") - Vol(p, "鉢巻部－隅角ハンチ"), Vol(p, "上層"), 6)
    End Sub

    ' Parts not split (部材分割 off): the body on one layer named after the block, each fill layer under
    ' its own name and colour; a fill layer that gets no parts is dropped.
    <Fact>
    Public Sub UnsplitCaissonKeepsFillLayers()
        Dim c As Caisson = NewCaisson(2, 1, 0, 0, 0.25)
        c.N.NZ(1).SlT(0) = 0 : c.N.NZ(1).SlT(1) = 0
        c.N.NZ(2).SlT(0) = 4 : c.N.NZ(2).SlT(1) = 4
        Dim p As AsPltParts = ShowModel({c}, split:=False)
        Assert.Equal({"C1", "上層", "下層"}, p.Layer.Select(Function(l) l.Name).ToArray())
        Assert.Equal(20, p.Layer(2).cR)
        Assert.Equal(Box, p.LayerVolume.Sum(), 6)
    End Sub

    ' A caisson model with no fill layers, as CaissonM starts (the 遊水部 of a slit caisson has none),
    ' builds the same body, widening and haunches, and no fill part.
    <Fact>
    Public Sub CaissonModelWithoutFillLayersBuildsItsBody()
        Dim full As AsPltParts = ShowModel({NewCaisson(2, 1, 1, 1, 0.25)})
        Dim c As CaissonM = MainWindow().ModelData.Item(0)
        c.Naka.Clear()
        Dim p As New AsPltParts
        c.Make3DModel(p, 0)
        p.RemoveEmptyLayer()
        p.MakeFace()
        p.CalVolume()
        Dim body = full.Layer.Select(Function(l) l.Name.Trim()).Except({"上層", "中層", "下層"}).ToArray()
        Assert.Equal(body, p.Layer.Select(Function(l) l.Name.Trim()).ToArray())
        For Each n As String In body
            Assert.Equal(Vol(full, n), Vol(p, n), 6)
        Next
    End Sub

End Class
