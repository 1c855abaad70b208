Imports System.IO
Imports System.Text.RegularExpressions

' IFC export (issue 8): the model file Create3DModel writes and the converter that turns it
' into <base>.ifc. The export menu is disabled in evaluation mode, so the tests call the code
' behind it.
Public Class IfcExportTests
    Private ReadOnly progDir As String = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)

    ' Runs the converter as the export handler does: kind, base path, window x and y.
    Private Function RunConverter(basePath As String, ByRef stderr As String) As Integer
        Dim psi As New ProcessStartInfo(Path.Combine(progDir, "IfcConverter.exe"), """重力式"" """ & basePath & """ ""100"" ""200""")
        psi.UseShellExecute = False
        psi.RedirectStandardError = True
        Using pr As Process = Process.Start(psi)
            stderr = pr.StandardError.ReadToEnd()
            pr.WaitForExit()
            Return pr.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub ExportGivesOneColouredProxyPerLayerHoldingThePartSolids()
        Dim f As New MainForm
        f.TALBEVELData = New Root
        f.ModelData = New TalbevelBlock
        Dim c As New Caisson
        c.Name = "函1"
        c.CK.B = 10 : c.CK.Sf = 0.5 : c.CK.Sb = 0.5 : c.CK.L = 8 : c.CK.Sl = 0.5 : c.CK.Sr = 0.5
        c.CK.H = 6 : c.CK.Bp = 0.6 : c.CK.Hn = 0.3
        c.CS.nB = 1 : c.CS.nL = 1 : c.CS.Bs.Add(9) : c.CS.Ls.Add(7)
        c.F.FTp = 4
        Dim nz As New NakaUraZai
        nz.Name = "中詰" : nz.SlT.Add(5)
        c.N.NZ.Add(nz)
        f.TALBEVELData.bi.Add(c)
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
        Assert.True(File.Exists(modelFile))
        p.SetLayerColor()
        p.MakeFace()
        p.CalVolume()
        Dim basePath As String = Path.Combine(Path.GetTempPath(), "ifcexport_" & Guid.NewGuid().ToString("N"))
        Dim err As String = ""
        Assert.Equal(0, RunConverter(basePath, err))

        ' #n=TYPE(args); entities of the written file.
        Dim ent As New Dictionary(Of Integer, String())
        For Each m As Match In Regex.Matches(File.ReadAllText(basePath & ".ifc"), "^#(\d+)=(\w+)\((.*)\);$", RegexOptions.Multiline)
            ent(CInt(m.Groups(1).Value)) = New String() {m.Groups(2).Value, m.Groups(3).Value}
        Next
        File.Delete(basePath & ".ifc")
        Dim refs = Function(id As Integer) Regex.Matches(ent(id)(1), "#(\d+)").Cast(Of Match).Select(Function(m) CInt(m.Groups(1).Value)).ToList()
        Dim nums = Function(id As Integer) Regex.Matches(ent(id)(1), "-?[\d.]+(E-?\d+)?").Cast(Of Match).Select(Function(m) Double.Parse(m.Value, Globalization.CultureInfo.InvariantCulture)).ToList()
        Dim below As Func(Of Integer, String, List(Of Integer)) = Nothing
        below = Function(id As Integer, tp As String) If(ent(id)(0) = tp, New List(Of Integer) From {id}, refs(id).SelectMany(Function(r) below(r, tp)).Distinct().ToList())
        Dim styleOf As New Dictionary(Of Integer, Integer)
        For Each k In ent.Keys.Where(Function(i) ent(i)(0) = "IFCSTYLEDITEM")
            styleOf(refs(k)(0)) = k
        Next

        Assert.True(p.LayerVolume.Sum() > 0)
        Dim proxies = ent.Keys.Where(Function(i) ent(i)(0) = "IFCBUILDINGELEMENTPROXY").ToList()
        Assert.Equal(p.Layer.Count, proxies.Count)
        For i As Integer = 0 To p.Layer.Count - 1
            Dim la As CLayer = p.Layer(i)
            Dim name As String = Regex.Match(ent(proxies(i))(1), "^'[^']*',#\d+,'((?:[^']|'')*)'").Groups(1).Value
            name = Regex.Replace(name, "\\X2\\([0-9A-F]+)\\X0\\", Function(m) String.Concat(Regex.Matches(m.Groups(1).Value, "[0-9A-F]{4}").Cast(Of Match).Select(Function(h) ChrW(Convert.ToInt32(h.Value, 16))))).Replace("''", "'")
            Assert.Equal(p.Block(la.BlockNo - 1).Name & " " & la.Name, name)
            Dim items = p.Item.Where(Function(it) it.LayerNo = la.No).ToList()
            Dim breps = below(proxies(i), "IFCFACETEDBREP")
            Assert.Equal(items.Count, breps.Count)
            Assert.Equal(items.Sum(Function(it) it.face_p.Count \ 3), breps.Sum(Function(b) below(b, "IFCFACE").Count))
            Dim vol As Double = 0
            For Each b In breps
                For Each fc In refs(refs(b)(0))
                    Dim v = refs(refs(refs(fc)(0))(0)).Select(Function(pt) nums(pt)).Select(Function(n) New OpenTK.Vector3d(n(0), n(1), n(2))).ToList()
                    vol += OpenTK.Vector3d.Dot(v(0), OpenTK.Vector3d.Cross(v(1), v(2))) / 6.0
                Next
                Dim rgb = nums(below(styleOf(b), "IFCCOLOURRGB")(0))
                Assert.Equal(New Double() {la.cR / 255.0, la.cG / 255.0, la.cB / 255.0}, rgb.ToArray())
            Next
            Assert.Equal(p.LayerVolume(i), vol, 9)
        Next
    End Sub

    <Fact>
    Public Sub ConverterFailsOnMissingOrUnreadableModelFile()
        Dim modelFile As String = Path.Combine(progDir, FileIO.Model3DFileName)
        Dim basePath As String = Path.Combine(Path.GetTempPath(), "ifcexport_" & Guid.NewGuid().ToString("N"))
        Dim err As String = ""
        If File.Exists(modelFile) Then File.Delete(modelFile)
        Assert.NotEqual(0, RunConverter(basePath, err))
        Assert.Contains("モデルファイル", err)
        Assert.False(File.Exists(basePath & ".ifc"))

        File.WriteAllText(modelFile, "LAYER,1,1,x" & vbCrLf)
        Assert.NotEqual(0, RunConverter(basePath, err))
        Assert.Contains("モデルファイル", err)
        Assert.False(File.Exists(basePath & ".ifc"))
        File.Delete(modelFile)
    End Sub
End Class
