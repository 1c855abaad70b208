''' <summary>
''' Records one pick hit: element index, triangle number, point index, Depth and crossing point. A
''' value of -1 marks an unset index, and the constructor copies the given point.
''' </summary>
Public Class CPickedItem
    Public ItemIdx As Integer = -1
    Public PolygonIdx As Integer = -1
    Public PointIdx As Integer = -1
    Public CrossPoint As New OpenTK.Vector3d(0.0, 0.0, 0.0)
    Public Depth As Double = -1.0
    Public Sub New()
        Return
    End Sub
    Public Sub New(ByVal itmidx As Integer, ByVal plyidx As Integer, ByVal pntidx As Integer, ByVal dep As Double, ByVal cspnt As OpenTK.Vector3d)
        ItemIdx = itmidx
        PolygonIdx = plyidx
        PointIdx = pntidx
        Depth = dep
        CrossPoint = New OpenTK.Vector3d(cspnt)
    End Sub
End Class
