Imports System.IO
Imports System.Text.RegularExpressions

' IFC export: the model file Create3DModel writes and the converter that turns it
' into <base>.ifc. The export menu is disabled in evaluation mode, so the tests call the code
' behind it.
Public Class IfcExportTests
    Private ReadOnly progDir As String = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)

    ' Runs the converter as the export handler does: kind, base path, window x and y.
    Private Function RunConverter(basePath As String) As Integer
        Using pr As Process = Process.Start(Path.Combine(progDir, "IfcConverter.exe"), """重力式"" """ & basePath & """ ""100"" ""200""")
            pr.WaitForExit()
            Return pr.ExitCode
        End Using
    End Function

    Private Shared Function Caisson() As Caisson
        Dim c As New Caisson
        c.Name = "函1"
        c.CK.B = 10 : c.CK.Sf = 0.5 : c.CK.Sb = 0.5 : c.CK.L = 8 : c.CK.Sl = 0.5 : c.CK.Sr = 0.5
        c.CK.H = 6 : c.CK.Bp = 0.6 : c.CK.Hn = 0.3
        c.CS.nB = 1 : c.CS.nL = 1 : c.CS.Bs.Add(9) : c.CS.Ls.Add(7)
        c.F.FTp = 4
        Dim nz As New NakaUraZai
        nz.Name = "中詰" : nz.SlT.Add(5.4)
        c.N.NZ.Add(nz)
        Return c
    End Function

    <Fact>
    Public Sub ExportWritesTheModelFileAndOneProxyPerLayer()
        Dim f As New MainForm
        f.TALBEVELData = New Root
        f.ModelData = New TalbevelBlock
        f.TALBEVELData.bi.Add(Caisson())
        Dim lb As New LBlock
        lb.Name = "L, 1'"
        lb.PlaceX = 20 : lb.clR = 10 : lb.clG = 120 : lb.clB = 250 : lb.clA = 0.5
        lb.LBK.B = 5 : lb.LBK.Sf = 0.5 : lb.LBK.L = 4 : lb.LBK.H = 4 : lb.LBK.Bp = 0.5 : lb.LBK.Hn = 0.2
        lb.LBK.FhBh = 1 : lb.LBK.FhTL = 0.5 : lb.LBK.FhT = 0.4 : lb.F.FTp = 2
        f.TALBEVELData.bi.Add(lb)
        f.DataToModel()
        f.ErrorLayer = New List(Of Boolean) From {False, False}
        Dim modelFile As String = Path.Combine(progDir, FileIO.Model3DFileName)
        If File.Exists(modelFile) Then File.Delete(modelFile)

        Dim p As New AsPltParts
        f.Create3DModel(p)
        ' The model file holds each block, layer and part the program built.
        Dim records = File.ReadAllLines(modelFile).Select(Function(l) l.Split(","c)(0)).ToArray()
        Assert.Equal(p.Block.Count, records.Count(Function(r) r = "BLOCK"))
        Assert.Equal(p.Layer.Count, records.Count(Function(r) r = "LAYER"))
        Assert.Equal(p.Item.Count, records.Count(Function(r) r = "PART"))
        Dim basePath As String = Path.Combine(Path.GetTempPath(), "ifcexport_" & Guid.NewGuid().ToString("N"))
        Assert.Equal(0, RunConverter(basePath))

        ' One IfcBuildingElementProxy per layer, named "block layer" (non-ASCII as \X2\ hex).
        Dim hex As MatchEvaluator = Function(h) String.Concat(Regex.Matches(h.Groups(1).Value, "[0-9A-F]{4}").Cast(Of Match).Select(Function(x) ChrW(Convert.ToInt32(x.Value, 16))))
        Dim names = Regex.Matches(File.ReadAllText(basePath & ".ifc"), "^#\d+=IFCBUILDINGELEMENTPROXY\('[^']*',#\d+,'((?:[^']|'')*)'", RegexOptions.Multiline).Cast(Of Match) _
            .Select(Function(m) Regex.Replace(m.Groups(1).Value, "\\X2\\([0-9A-F]+)\\X0\\", hex).Replace("''", "'")).ToList()
        File.Delete(basePath & ".ifc")
        Assert.Equal(p.Layer.Select(Function(la) p.Block(la.BlockNo - 1).Name & " " & la.Name).ToList(), names)
    End Sub

    ' The menu item (はい: keep the place) writes <name>_volume.csv and hands <folder>\<name> to
    ' the converter, also in a folder whose name holds a dot. The handler runs the converter from
    ' Application.StartupPath, the test host's folder here: the program's converter stands there.
    <Fact>
    Public Sub ExportMenuWritesBesideTheDataFile()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ifc." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim converter As String = Path.Combine(Application.StartupPath, "IfcConverter.exe")
        File.Copy(Path.Combine(progDir, "IfcConverter.exe"), converter, True)
        Try
            ShowModel({Caisson()})
            MainWindow().fileName = Path.Combine(folder, "wall.ifm")
            Dim shown = Menu("IFCdataMenuItem_Click", Function(d) Press(d, "はい"))
            Assert.Equal("保存確認:", Assert.Single(shown))
            Assert.Equal({"wall_volume.csv"}, Directory.GetFiles(folder).Select(AddressOf Path.GetFileName))
        Finally
            File.Delete(converter)
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class
