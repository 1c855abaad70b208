' Turns a point list into a swept solid: Make3DModel registers a new layer, then adds a CSweptN
' profile built from Pnt, placed at PlaceP and swept over length L.
Imports OpenTK

Public Class ArbBlockM
    Inherits TalbevelBlockInfo
    Public L As Double
    Public Hk As Integer
    Public Pnt As List(Of Vector3d)
    Public Sub New()
        PlaceP = New Vector3d(0, 0, 0)
        L = 1
        Pnt = New List(Of Vector3d)

        clR = 192
        clG = 192
        clB = 192
        clA = 1
    End Sub

    Public Overrides Sub Make3DModel(Plt As AsPltParts, psFlag As Integer)
        ' Layer numbers are one past the current count, so the first layer is 1.
        Dim LayNo As Integer = Plt.Layer.Count + 1
        Dim BlNo As Integer = Plt.Block.Count
        Plt.Layer.Add(New CLayer(LayNo, Name, BlNo, clR, clG, clB, clA))

        Dim sw As New CSweptN
        sw.nPnt = Pnt.Count
        sw.Pnt.Clear()

        sw.Pnt.Add(New Vector3d(Pnt(0).X, Pnt(0).Y, 0))
        ' Keeps the first point and reverses the rest, so A,B,C,D becomes A,D,C,B, reversing the
        ' winding; Pnt must be non-empty.
        For ip As Integer = Pnt.Count - 1 To 1 Step -1
            sw.Pnt.Add(New Vector3d(Pnt(ip).X, Pnt(ip).Y, 0))
        Next
        sw.Location.X = PlaceP.X
        sw.Location.Y = PlaceP.Y
        sw.Location.Z = PlaceP.Z
        sw.Length = L
        sw.hk = Hk
        sw.LayerNo = LayNo
        sw.cR = -1
        sw.cG = -1
        sw.cB = -1
        sw.cA = -1
        Plt.Item.Add(sw)
    End Sub
End Class
