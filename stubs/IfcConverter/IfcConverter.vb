' Stand-in for the IFC converter (IfcConverter.exe) that the IFC export (モデル出力 > IFCデータ)
' runs beside the program. The maker's converter is not available; this small replacement is
' written from the program's side only:
'   IfcConverter.exe "<kind>" "<base>" "<x>" "<y>"
' It reads the model file that FileIO.Write3DModelCSV leaves beside the program (3DModel.csv, in
' this program's own folder) and writes <base>.ifc: a plain IFC2X3 STEP file with a project in
' metres, a site, a building and a storey, and for each layer of each block one
' IfcBuildingElementProxy, named by block and layer, that holds the layer's parts as
' IfcFacetedBrep in the layer colour. <kind> becomes the project's name; <x> and <y> (the centre
' of the calling window) are not used. A missing or unreadable model file gives a message and a
' non-zero exit code.
Imports System.Globalization
Imports System.IO
Imports System.Text

Module Program
    Const ModelFileName As String = "3DModel.csv"
    ReadOnly ci As CultureInfo = CultureInfo.InvariantCulture

    Class LayerRec
        Public No As Integer
        Public BlockNo As Integer
        Public R, G, B As Integer
        Public A As Double
        Public Name As String
        Public Block As String
    End Class

    Class PartRec
        Public LayerNo As Integer
        Public Tri As New List(Of Double())
    End Class

    Function Main(ByVal args As String()) As Integer
        Dim kind As String = args(0)
        Dim basePath As String = args(1)
        Dim modelPath As String = My.Application.Info.DirectoryPath & "\" & ModelFileName
        If Not File.Exists(modelPath) Then
            Console.Error.WriteLine("モデルファイルがありません: " & modelPath)
            Return 1
        End If

        Dim blocks As New List(Of String)
        Dim layers As New List(Of LayerRec)
        Dim parts As New List(Of PartRec)
        Try
            For Each line As String In File.ReadAllLines(modelPath, Encoding.UTF8)
                If line = "" Then Continue For
                Dim rec As String = line.Split(","c)(0)
                If rec = "BLOCK" Then
                    blocks.Add(line.Split(New Char() {","c}, 3)(2))
                ElseIf rec = "LAYER" Then
                    Dim f As String() = line.Split(New Char() {","c}, 8)
                    Dim la As New LayerRec
                    la.No = Integer.Parse(f(1), ci) : la.BlockNo = Integer.Parse(f(2), ci)
                    la.R = Integer.Parse(f(3), ci) : la.G = Integer.Parse(f(4), ci) : la.B = Integer.Parse(f(5), ci)
                    la.A = Double.Parse(f(6), ci) : la.Name = f(7)
                    ' BlockNo is the block's place (from 1) among the BLOCK lines before it.
                    la.Block = blocks(la.BlockNo - 1)
                    layers.Add(la)
                ElseIf rec = "PART" Then
                    Dim pa As New PartRec
                    pa.LayerNo = Integer.Parse(line.Split(","c)(1), ci)
                    parts.Add(pa)
                ElseIf rec = "TRI" Then
                    Dim f As String() = line.Split(","c)
                    Dim t(8) As Double
                    For k As Integer = 0 To 8
                        t(k) = Double.Parse(f(k + 1), ci)
                    Next
                    parts(parts.Count - 1).Tri.Add(t)
                Else
                    Throw New InvalidDataException("不明な行: " & line)
                End If
            Next
        Catch ex As Exception
            Console.Error.WriteLine("モデルファイルを読めません: " & modelPath & " (" & ex.Message & ")")
            Return 2
        End Try

        WriteIfc(basePath & ".ifc", kind, layers, parts)
        Return 0
    End Function

    Dim sb As StringBuilder
    Dim nEnt As Integer

    ' Writes one entity and returns its reference "#n".
    Function E(ByVal body As String) As String
        nEnt += 1
        sb.Append("#" & nEnt.ToString(ci) & "=" & body & ";" & vbLf)
        Return "#" & nEnt.ToString(ci)
    End Function

    Sub WriteIfc(ByVal path As String, ByVal kind As String, ByVal layers As List(Of LayerRec), ByVal parts As List(Of PartRec))
        sb = New StringBuilder
        nEnt = 0
        sb.Append("ISO-10303-21;" & vbLf & "HEADER;" & vbLf)
        sb.Append("FILE_DESCRIPTION(('ViewDefinition [CoordinationView]'),'2;1');" & vbLf)
        sb.Append("FILE_NAME(" & S(System.IO.Path.GetFileName(path.Replace("\", "/"))) & ",'" & DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss", ci) & "',(''),(''),'','IfcConverter','');" & vbLf)
        sb.Append("FILE_SCHEMA(('IFC2X3'));" & vbLf & "ENDSEC;" & vbLf & "DATA;" & vbLf)

        Dim org As String = E("IFCORGANIZATION($,'IfcConverter',$,$,$)")
        Dim po As String = E("IFCPERSONANDORGANIZATION(" & E("IFCPERSON($,'',$,$,$,$,$,$)") & "," & org & ",$)")
        Dim app As String = E("IFCAPPLICATION(" & org & ",'1.0','IfcConverter','IfcConverter')")
        Dim oh As String = E("IFCOWNERHISTORY(" & po & "," & app & ",$,.ADDED.,$,$,$," & CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds).ToString(ci) & ")")
        Dim units As String = E("IFCUNITASSIGNMENT((" & E("IFCSIUNIT(*,.LENGTHUNIT.,$,.METRE.)") & "," &
                                E("IFCSIUNIT(*,.AREAUNIT.,$,.SQUARE_METRE.)") & "," &
                                E("IFCSIUNIT(*,.VOLUMEUNIT.,$,.CUBIC_METRE.)") & "," &
                                E("IFCSIUNIT(*,.PLANEANGLEUNIT.,$,.RADIAN.)") & "))")
        Dim axis As String = E("IFCAXIS2PLACEMENT3D(" & E("IFCCARTESIANPOINT((0.,0.,0.))") & "," & E("IFCDIRECTION((0.,0.,1.))") & "," & E("IFCDIRECTION((1.,0.,0.))") & ")")
        Dim ctx As String = E("IFCGEOMETRICREPRESENTATIONCONTEXT($,'Model',3,1.E-05," & axis & ",$)")
        Dim project As String = E("IFCPROJECT(" & Gid() & "," & oh & "," & S(kind) & ",$,$,$,$,(" & ctx & ")," & units & ")")
        Dim sitePl As String = E("IFCLOCALPLACEMENT($," & axis & ")")
        Dim site As String = E("IFCSITE(" & Gid() & "," & oh & ",'Site',$,$," & sitePl & ",$,$,.ELEMENT.,$,$,$,$,$)")
        Dim bldPl As String = E("IFCLOCALPLACEMENT(" & sitePl & "," & axis & ")")
        Dim bld As String = E("IFCBUILDING(" & Gid() & "," & oh & ",'Building',$,$," & bldPl & ",$,$,.ELEMENT.,$,$,$)")
        Dim stPl As String = E("IFCLOCALPLACEMENT(" & bldPl & "," & axis & ")")
        Dim storey As String = E("IFCBUILDINGSTOREY(" & Gid() & "," & oh & ",'Storey',$,$," & stPl & ",$,$,.ELEMENT.,0.)")
        E("IFCRELAGGREGATES(" & Gid() & "," & oh & ",$,$," & project & ",(" & site & "))")
        E("IFCRELAGGREGATES(" & Gid() & "," & oh & ",$,$," & site & ",(" & bld & "))")
        E("IFCRELAGGREGATES(" & Gid() & "," & oh & ",$,$," & bld & ",(" & storey & "))")

        Dim proxies As New List(Of String)
        For Each la As LayerRec In layers
            Dim rgb As String = E("IFCCOLOURRGB($," & F(la.R / 255.0) & "," & F(la.G / 255.0) & "," & F(la.B / 255.0) & ")")
            Dim style As String = E("IFCPRESENTATIONSTYLEASSIGNMENT((" & E("IFCSURFACESTYLE($,.BOTH.,(" & E("IFCSURFACESTYLERENDERING(" & rgb & "," & F(1.0 - la.A) & ",$,$,$,$,$,$,.NOTDEFINED.)") & "))") & "))")
            Dim breps As New List(Of String)
            For Each pa As PartRec In parts
                If pa.LayerNo <> la.No Or pa.Tri.Count = 0 Then Continue For
                Dim pts As New Dictionary(Of String, String)
                Dim faces As New List(Of String)
                For Each t As Double() In pa.Tri
                    Dim loop3(2) As String
                    For k As Integer = 0 To 2
                        Dim key As String = F(t(k * 3)) & "," & F(t(k * 3 + 1)) & "," & F(t(k * 3 + 2))
                        If Not pts.ContainsKey(key) Then pts(key) = E("IFCCARTESIANPOINT((" & key & "))")
                        loop3(k) = pts(key)
                    Next
                    Dim bound As String = E("IFCFACEOUTERBOUND(" & E("IFCPOLYLOOP((" & String.Join(",", loop3) & "))") & ",.T.)")
                    faces.Add(E("IFCFACE((" & bound & "))"))
                Next
                Dim brep As String = E("IFCFACETEDBREP(" & E("IFCCLOSEDSHELL((" & String.Join(",", faces) & "))") & ")")
                E("IFCSTYLEDITEM(" & brep & ",(" & style & "),$)")
                breps.Add(brep)
            Next
            Dim shape As String = "$"
            If breps.Count > 0 Then
                shape = E("IFCPRODUCTDEFINITIONSHAPE($,$,(" & E("IFCSHAPEREPRESENTATION(" & ctx & ",'Body','Brep',(" & String.Join(",", breps) & "))") & "))")
            End If
            Dim pl As String = E("IFCLOCALPLACEMENT(" & stPl & "," & axis & ")")
            proxies.Add(E("IFCBUILDINGELEMENTPROXY(" & Gid() & "," & oh & "," & S(la.Block & " " & la.Name) & ",$,$," & pl & "," & shape & ",$,$)"))
        Next
        If proxies.Count > 0 Then
            E("IFCRELCONTAINEDINSPATIALSTRUCTURE(" & Gid() & "," & oh & ",$,$,(" & String.Join(",", proxies) & ")," & storey & ")")
        End If
        sb.Append("ENDSEC;" & vbLf & "END-ISO-10303-21;" & vbLf)
        File.WriteAllText(path, sb.ToString(), Encoding.ASCII)
    End Sub

    ' A STEP real: always with a decimal point.
    Function F(ByVal d As Double) As String
        Dim s As String = d.ToString("R", ci)
        If s.Contains(".") Then Return s
        If s.Contains("E") Then Return s.Replace("E", ".E")
        Return s & "."
    End Function

    ' A STEP string: quotes and backslashes doubled, characters outside ASCII as \X2\hhhh\X0\.
    Function S(ByVal text As String) As String
        Dim r As New StringBuilder("'")
        Dim wide As Boolean = False
        For Each c As Char In text
            If AscW(c) >= 32 And AscW(c) < 127 Then
                If wide Then r.Append("\X0\") : wide = False
                If c = "'"c Then
                    r.Append("''")
                ElseIf c = "\"c Then
                    r.Append("\\")
                Else
                    r.Append(c)
                End If
            Else
                If Not wide Then r.Append("\X2\") : wide = True
                r.Append(AscW(c).ToString("X4", ci))
            End If
        Next
        If wide Then r.Append("\X0\")
        Return r.Append("'").ToString()
    End Function

    ' A new IfcGloballyUniqueId: the 128 bits of a GUID in 22 characters of 6 bits.
    Function Gid() As String
        Const chars As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz_$"
        Dim bits As New StringBuilder("0000")
        For Each h As Char In Guid.NewGuid().ToString("N")
            bits.Append(Convert.ToString(Convert.ToInt32(h.ToString(), 16), 2).PadLeft(4, "0"c))
        Next
        Dim r As New StringBuilder("'")
        For i As Integer = 0 To 21
            r.Append(chars(Convert.ToInt32(bits.ToString(i * 6, 6), 2)))
        Next
        Return r.Append("'").ToString()
    End Function
End Module
