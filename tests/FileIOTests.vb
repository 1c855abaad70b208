Imports System.IO

''' <summary>
''' FileIO: the jobs behind File (save/open, change check, import), モデル色設定 and the volume
''' file of the IFC export. Save and model output are disabled in evaluation mode, so the module
''' is called directly.
''' </summary>
Public Class FileIOTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, named with a fresh GUID, so runs
    ''' do not share files. Dispose deletes the folder with everything in it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "FileIOTests_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit creates a new instance of the class for every test, so this constructor and Dispose
    ''' run around each test.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' The caisson is a 10 m cube with 0.5 m walls and a 1 m base slab. That gives one 9 by 9
    ''' chamber (10 − 0.5 − 0.5 each way), which the volume test's 729 m³ cell relies on.
    ''' </summary>
    Private Shared Function SimpleCaisson(name As String) As Caisson
        Dim c As New Caisson With {.Name = name, .Wt1 = 24.0}
        With c.CK
            .B = 10 : .Sf = 0.5 : .Sb = 0.5 : .L = 10 : .Sl = 0.5 : .Sr = 0.5 : .H = 10 : .Bp = 1
        End With
        c.CS.nB = 1 : c.CS.nL = 1 : c.CS.Bs.Add(9) : c.CS.Ls.Add(9)
        c.F.FTp = 4     ' model FTp 5: no footing
        Dim z As New NakaUraZai With {.Name = "中詰砂", .Ng = 18.0}
        z.SlT.Add(8.0)
        c.N.NZ.Add(z)
        Return c
    End Function

    ''' <summary>
    ''' The Root holds one block of each type in a fixed order: Caisson, LBlock, SLBlock, ArbBlock.
    ''' Each block carries one value the round-trip test looks up by index.
    ''' </summary>
    Private Shared Function AllTypes() As Root
        Dim r As New Root
        r.bi.Add(SimpleCaisson("ケーソン1"))
        Dim lb As New LBlock With {.Name = "L型1"}
        lb.LBK.B = 5 : lb.LBK.nF = 2 : lb.LBK.Ls = 3
        r.bi.Add(lb)
        Dim sl As New SLBlock With {.Name = "傾斜1"}
        sl.SLBK.SfVh = 1.5
        r.bi.Add(sl)
        Dim ab As New ArbBlock With {.Name = "上部工", .Tp = 8}
        ab.ABK.Pnt.Add(New ArbBlockPoint With {.X = 1, .Z = 2})
        ab.ABK.Pnt.Add(New ArbBlockPoint With {.X = 3, .Z = 4})
        r.bi.Add(ab)
        Return r
    End Function

    ''' <summary>
    ''' The file is written in shift_jis and holds three blocks. The caisson has DIM, room widths, a
    ''' footing and a fill with two thicknesses. There is also a WAVE block and a SECTION block with
    ''' three points.
    ''' </summary>
    Private Function ImportFile() As String
        Dim f = Path.Combine(dir, "wall.TJ3")
        File.WriteAllLines(f, {
            "BLOCK,CAISSON,2,ケーソン,24.0,0,0,-10",
            "DIM,10,0.5,0.5,0.4,20,0.5,0.5,0.4,10,1,0.3,0",
            "ROOMB,4.3,4.3",
            "ROOML,9.3,9.3",
            "FOOT,0,1,1,0.5",
            "FILL,中詰砂,18.0,8.5,7.5",
            "",
            "BLOCK,WAVE,4,消波ブロック,22.6,10,0,-10",
            "DIM,3,10,5",
            "BLOCK,SECTION,9,上部工,24.0,0,0,0",
            "PNT,0,0",
            "PNT,10,0",
            "PNT,10,2"}, Text.Encoding.GetEncoding("shift_jis"))
        Return f
    End Function

    <Fact>
    Public Sub SavedIfmOpensWithAllFourBlockTypes()
        Dim f = Path.Combine(dir, "a.ifm")
        ' The file is written and then read back. The four IsType checks show that each element
        ' keeps its own block type through the XML file.
        writeXML(f, AllTypes())
        Dim r As New Root
        Assert.True(readXML(f, r))

        Assert.IsType(Of Caisson)(r.bi(0))
        Assert.IsType(Of LBlock)(r.bi(1))
        Assert.IsType(Of SLBlock)(r.bi(2))
        Assert.IsType(Of ArbBlock)(r.bi(3))
        Assert.Equal("ケーソン1", r.bi(0).Name)
        Assert.Equal(8.0, CType(r.bi(0), Caisson).N.NZ(0).SlT(0))
        Assert.Equal(3.0, CType(r.bi(1), LBlock).LBK.Ls)
        Assert.Equal(2, CType(r.bi(3), ArbBlock).ABK.Pnt.Count)
        ' Nothing is lost or doubled: saving the read data gives the same file.
        Dim f2 = Path.Combine(dir, "b.ifm")
        writeXML(f2, r)
        Assert.Equal(File.ReadAllText(f), File.ReadAllText(f2))
    End Sub

    <Fact>
    Public Sub ReadXmlIsFalseOnImportFileAndImportReadsIt()
        ' The recent-files handler tries readXML first and readTALBEVEL after it.
        Dim f = ImportFile()
        ' A fresh Root shows that a refused readXML leaves bi empty. The import that follows
        ' therefore starts from nothing.
        Dim r As New Root
        Assert.False(readXML(f, r))
        Assert.Empty(r.bi)
        Assert.True(readTALBEVEL(f, r))
        Assert.Equal(3, r.bi.Count)
    End Sub

    <Fact>
    Public Sub ChkDataTellsAChange()
        ' Both files are written from the same Root, so chk_data sees no change and returns False.
        ' Rewriting only the edited file after one SLBlock value goes from 1.5 to 1.6 makes it
        ' return True.
        Dim org = Path.Combine(dir, "IFCMAKER.ORG")
        Dim edt = Path.Combine(dir, "IFCMAKER.EDT")
        Dim r = AllTypes()
        writeXML(org, r)
        writeXML(edt, r)
        Assert.False(chk_data(edt, org))
        CType(r.bi(2), SLBlock).SLBK.SfVh = 1.6
        writeXML(edt, r)
        Assert.True(chk_data(edt, org))
    End Sub

    <Fact>
    Public Sub ImportGivesBlocksAndWaveBlockAsRectangle()
        Dim r As New Root
        Assert.True(readTALBEVEL(ImportFile(), r))

        ' The values come from the CAISSON lines. Tp 2 and PlaceZ −10 are the third and last
        ' fields of the BLOCK line. L 20 is the fifth DIM value and Hn 0.3 the eleventh. nB and nL
        ' are 2 because ROOMB and ROOML each list two widths. The two fill thicknesses set SlTSw
        ' to 1.
        Dim c = Assert.IsType(Of Caisson)(r.bi(0))
        Assert.Equal(2, c.Tp)
        Assert.Equal("ケーソン", c.Name)
        Assert.Equal(-10.0, c.PlaceZ)
        Assert.Equal(20.0, c.CK.L)
        Assert.Equal(0.3, c.CK.Hn)
        Assert.Equal(2, c.CS.nB)
        Assert.Equal(2, c.CS.nL)
        Assert.Equal(0.5, c.F.Fs)
        Assert.Equal("中詰砂", c.N.NZ(0).Name)
        Assert.Equal(18.0, c.N.NZ(0).Ng)
        Assert.Equal({8.5, 7.5}, c.N.NZ(0).SlT)
        Assert.Equal(1, c.N.SlTSw)

        ' The WAVE line "DIM,3,10,5" becomes a rectangle: corners (0,0), (3,0), (3,10), (0,10),
        ' with L 5. Wt1 22.6 comes from the fifth field of its BLOCK line.
        Dim w = Assert.IsType(Of ArbBlock)(r.bi(1))
        Assert.Equal(4, w.Tp)
        Assert.Equal(22.6, w.Wt1)
        Assert.Equal(5.0, w.ABK.L)
        Assert.Equal({0.0, 3.0, 3.0, 0.0}, w.ABK.Pnt.Select(Function(p) p.X))
        Assert.Equal({0.0, 0.0, 10.0, 10.0}, w.ABK.Pnt.Select(Function(p) p.Z))

        Dim s = Assert.IsType(Of ArbBlock)(r.bi(2))
        ' The SECTION lines give neither L nor Hk, yet they come out as 1.0 and 1. The three PNT
        ' lines are kept as points in file order.
        Assert.Equal(1.0, s.ABK.L)
        Assert.Equal(1, s.ABK.Hk)
        Assert.Equal({0.0, 10.0, 10.0}, s.ABK.Pnt.Select(Function(p) p.X))
    End Sub

    <Fact>
    Public Sub ImportIsFalseOnFilesItCannotRead()
        ' One Root is reused for every refused file, and the last assert shows bi is still empty
        ' after all of them. The first two files fail on an unknown record name and on a
        ' non-numeric DIM value.
        Dim r As New Root
        Dim bad = Path.Combine(dir, "bad.TJ3")
        Dim sjis = Text.Encoding.GetEncoding("shift_jis")
        File.WriteAllText(bad, "BLOCK,CAISSON,2,ケーソン,24.0,0,0,0" & vbCrLf & "HEADER,1", sjis)
        Assert.False(readTALBEVEL(bad, r))
        File.WriteAllText(bad, "BLOCK,CAISSON,2,ケーソン,24.0,0,0,0" & vbCrLf & "DIM,10,x", sjis)
        Assert.False(readTALBEVEL(bad, r))
        ' A footing line on a block type that has no footing.
        File.WriteAllText(bad, "BLOCK,SLBLOCK,5,傾斜,24.0,0,0,0" & vbCrLf & "FOOT,0,1,1,0", sjis)
        Assert.False(readTALBEVEL(bad, r))
        ' A sloped L-block has one buttress (扶壁) only.
        File.WriteAllText(bad, "BLOCK,SLBLOCK,5,傾斜,24.0,0,0,0" & vbCrLf & "DIM,6,0.5,1,0.5,10,5,0.6,0.3,1,0.5,0.4,2,4", sjis)
        Assert.False(readTALBEVEL(bad, r))
        ' An L-block has one or two buttresses.
        File.WriteAllText(bad, "BLOCK,LBLOCK,2,L型Y,24.0,0,0,0" & vbCrLf & "DIM,6.0,0.5,10.0,5.0,0.6,0.3,4.0,3.0,0.4,3,1.0", sjis)
        Assert.False(readTALBEVEL(bad, r))
        ' A missing file gives False rather than an exception. An .ifm XML project saved under a
        ' .TJ3 name is refused too.
        Assert.False(readTALBEVEL(Path.Combine(dir, "none.TJ3"), r))
        writeXML(bad, AllTypes())
        Assert.False(readTALBEVEL(bad, r))
        Assert.Empty(r.bi)
    End Sub

    <Fact>
    Public Sub ColourTableLoadsAndSaves()
        ' The test overwrites ColorSetting.xml next to the test binaries. Its bytes are kept here
        ' and written back in Finally, and the main window's table is reloaded, so later tests see
        ' the original colours.
        Dim f = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ColorSetting.xml")
        Dim shipped = File.ReadAllBytes(f)
        Try
            Dim c As Color_Root = Nothing
            Assert.True(readColorXML(c))
            Assert.Equal(9, c.cs.Body.Count)
            Assert.Equal(9, c.cs.NakaUra.Count)
            Assert.Equal({"軽量ブロック", "コンクリート", "裏込材", "根固め材"}, c.cs.Body.Take(4).Select(Function(x) x.Name))
            Assert.Equal({22.6, 24.0, 18.0, 10.1}, c.cs.NakaUra.Take(4).Select(Function(x) x.Wt))
            Assert.Equal({198, 89, 17}, {c.cs.Body(2).R, c.cs.Body(2).G, c.cs.Body(2).B})

            ' One NakaUra colour and one Body weight are changed, saved and read back to show that
            ' both tables survive the round trip.
            c.cs.NakaUra(5).R = 1
            c.cs.Body(8).Wt = 23.5
            writeColorXML(c)
            Dim c2 As Color_Root = Nothing
            Assert.True(readColorXML(c2))
            Assert.Equal(1, c2.cs.NakaUra(5).R)
            Assert.Equal(23.5, c2.cs.Body(8).Wt)

            ' モデル色設定: a cleared R cell is taken as 0, and OK saves the main window's table.
            Menu("ModelColorMenuItem_Click",
                 Function(d)
                     Dim g As As_CustomControl.AEC_GRID = CType(d, ColorSettingForm).AeC_GRID_NU
                     ' The DataGridView indexer takes the column first, then the row. g(2, 5) is
                     ' therefore column 2 of row 5, which the later assert ties to NakaUra(5).R.
                     g.CurrentCell = g(2, 5)
                     g.BeginEdit(True)
                     g.EditingControl.Text = ""
                     g.EndEdit()
                     Return Press(d, "OK")
                 End Function)
            Assert.True(readColorXML(c2))
            Assert.Equal(0, c2.cs.NakaUra(5).R)
            ' OK saves the main window's own table, not c2. So Body(8).Wt matches whatever
            ' MainWindow().ColorData holds.
            Assert.Equal(MainWindow().ColorData.cs.Body(8).Wt, c2.cs.Body(8).Wt)
        Finally
            File.WriteAllBytes(f, shipped)
            readColorXML(MainWindow().ColorData)
        End Try
    End Sub

    <Fact>
    Public Sub VolumeFileForSimpleCaisson()
        ' The first block fails the model check and is left out, so the caisson is Block(0)
        ' with CBlock.No 2: its layers must still be named after it.
        Dim m As New MainForm
        m.TALBEVELData = New Root
        m.TALBEVELData.bi.Add(New LBlock With {.Name = "L型"})
        m.TALBEVELData.bi.Add(SimpleCaisson("ケーソンA"))
        m.ModelData = New TalbevelBlock
        m.DataToModel()
        ' There is one flag per model block. True at index 0 leaves the L-block out of
        ' Create3DModel, so only the caisson's layers reach the file.
        m.ErrorLayer = New List(Of Boolean) From {True, False}
        Dim parts As New AsPltParts
        m.Create3DModel(parts)
        ' Colour, faces and volumes are set up in the same order the other tests use before
        ' volumes are read.
        parts.SetLayerColor()
        parts.MakeFace()
        parts.CalVolume()

        Dim f = Path.Combine(dir, "wall_volume.csv")
        writeVolume(parts, f)
        Dim lines = File.ReadAllLines(f, Text.Encoding.GetEncoding("shift_jis"))
        ' The file has one header line followed by one line for each layer.
        Assert.Equal(parts.Layer.Count + 1, lines.Length)
        Assert.All(lines.Skip(1), Sub(l) Assert.StartsWith("ケーソンA,", l))
        ' Parts not split: the body is one layer, a 10 m cube less its 9 m cell above the 1 m
        ' base slab: 1000 - 729 = 271, centre z (1000 x 5 - 729 x 5.5) / 271 = 3.655.
        Assert.Contains("ケーソンA,ケーソンA,271.000,5.000,5.000,3.655", lines)
        ' This MainForm was created by the test, not the shared main window, so the test disposes
        ' of it here.
        m.Dispose()
    End Sub

End Class
