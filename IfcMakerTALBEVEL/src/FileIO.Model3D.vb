Imports System.Globalization
''' <summary>
''' The model file the IFC converter reads. It lies in the program folder under a fixed name and
''' is written again by every Create3DModel / Create3DModelOB.
''' </summary>
Partial Public Module FileIO
    Public Const Model3DFileName As String = "3DModel.csv"
    ''' <summary>
    ''' Writes the blocks, the layers and every part as triangles (UTF-8, one record a line; the
    ''' name is the last field, so it may hold commas):
    '''   BLOCK,No,Name
    '''   LAYER,No,BlockNo,R,G,B,A,Name
    '''   PART,LayerNo,Class,TriangleCount
    '''   TRI,x1,y1,z1,x2,y2,z2,x3,y3,z3   (TriangleCount lines after each PART)
    ''' BlockNo is the block's place (from 1) among the BLOCK lines, as the models set it. The
    ''' triangles are those of the part's own MakeFace, in its winding.
    ''' </summary>
    Public Sub Write3DModelCSV(ByVal p As AsPltParts)
        Dim ci As CultureInfo = CultureInfo.InvariantCulture
        Using sw As New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\" & Model3DFileName, False, System.Text.Encoding.UTF8)
            For i As Integer = 0 To p.Block.Count - 1
                sw.WriteLine("BLOCK," & p.Block(i).No.ToString(ci) & "," & p.Block(i).Name)
            Next
            For i As Integer = 0 To p.Layer.Count - 1
                With p.Layer(i)
                    sw.WriteLine(String.Join(",", New String() {"LAYER", .No.ToString(ci), .BlockNo.ToString(ci), .cR.ToString(ci), .cG.ToString(ci), .cB.ToString(ci), .cA.ToString("R", ci), .Name}))
                End With
            Next
            For i As Integer = 0 To p.Item.Count - 1
                p.Item(i).MakeFace()
                Dim f As List(Of OpenTK.Vector3d) = p.Item(i).face_p
                sw.WriteLine("PART," & p.Item(i).LayerNo.ToString(ci) & "," & p.Item(i).GetType().Name & "," & (f.Count \ 3).ToString(ci))
                For j As Integer = 0 To f.Count \ 3 - 1
                    Dim s As New System.Text.StringBuilder("TRI")
                    For k As Integer = 0 To 2
                        s.Append("," & f(j * 3 + k).X.ToString("R", ci) & "," & f(j * 3 + k).Y.ToString("R", ci) & "," & f(j * 3 + k).Z.ToString("R", ci))
                    Next
                    sw.WriteLine(s.ToString())
                Next
            Next
        End Using
    End Sub
End Module
