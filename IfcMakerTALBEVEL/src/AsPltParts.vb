''' <summary>
''' Holds a model's blocks, layers and elements, and derives colours, volumes, centroids and ray
''' picks from them. Elements name layers by LayerNo, and most methods index Layer, LayerVolume and
''' LayerGravity with LayerNo - 1, so layer numbers must be 1-based list positions, as
''' RemoveEmptyLayer leaves them. Each element needs MakeFace run before CalVolume or picking reads
''' its face_p. Both pick methods rebuild the shared PickedItem list on every call.
''' </summary>
Public Class AsPltParts
    Public DataVersion As Integer   'Data Version
    Public LengthUnitSw As Integer = 0
    Public LengthUnit As Double = 1.0# '1.0=m
    Public Block As List(Of CBlock)
    Public Layer As List(Of CLayer)
    ''' <summary>
    ''' Every element of the model. LayerNo is matched against CLayer.No in SetLayerColor and in
    ''' RemoveEmptyLayer's first pass, and is used as LayerNo - 1 to index lists elsewhere.
    ''' </summary>
    Public Item As List(Of ElementInfo)
    Public PickedItem As List(Of CPickedItem)
    '数量因
    Public LayerVolume As List(Of Double)
    Public LayerGravity As List(Of OpenTK.Vector3d)
    Public Sub New()
        Item = New List(Of ElementInfo)
        Item.Clear()
        Block = New List(Of CBlock)
        Block.Clear()
        Layer = New List(Of CLayer)
        Layer.Clear()
        PickedItem = New List(Of CPickedItem)
        PickedItem.Clear()
        LayerVolume = New List(Of Double)
        LayerVolume.Clear()
        LayerGravity = New List(Of OpenTK.Vector3d)
        LayerGravity.Clear()
        Return
    End Sub
    ''' <summary>
    ''' Elements with cR = -1 take all four colour values from the layer whose No equals their
    ''' LayerNo, or opaque grey 192 if no layer matches; other elements keep theirs. Every element
    ''' then gets 0-1 floats as value / 255, e.g. 192 gives 0.7529412.
    ''' </summary>
    Public Sub SetLayerColor()
        For i As Integer = 0 To Item.Count - 1
            If Item(i).cR = -1 Then
                Dim idx As Integer = -1
                For j As Integer = 0 To Layer.Count - 1
                    If Item(i).LayerNo = Layer(j).No Then
                        idx = j
                        Exit For
                    End If
                Next
                If idx < 0 Then
                    Item(i).cR = 192 '0~255
                    Item(i).cG = 192 '0~255
                    Item(i).cB = 192 '0~255
                    Item(i).cA = 1.0# '0~1
                Else
                    Item(i).cR = Layer(idx).cR '0~255
                    Item(i).cG = Layer(idx).cG '0~255
                    Item(i).cB = Layer(idx).cB '0~255
                    Item(i).cA = Layer(idx).cA '0~1
                End If
            End If
            Item(i).cRf = Item(i).cR / 255.0! '0.0~1.0
            Item(i).cGf = Item(i).cG / 255.0! '0.0~1.0
            Item(i).cBf = Item(i).cB / 255.0! '0.0~1.0
        Next
        Return
    End Sub
    ''' <summary>
    ''' Drops layers that no element uses and renumbers the rest 1, 2, 3... in list order, updating
    ''' each element's LayerNo. Example: layers 1, 2, 3 with elements only in 1 and 3 give LayerFlag
    ''' {1, -1, 2}, so layer 2 is removed and layer 3's elements become LayerNo 2.
    ''' </summary>
    Public Sub RemoveEmptyLayer()
        Dim LayerFlag(Layer.Count - 1) As Integer
        Dim Cnt As Integer = 1
        For i As Integer = 0 To Layer.Count - 1
            LayerFlag(i) = -1
            For j As Integer = 0 To Item.Count - 1
                If Item(j).LayerNo = Layer(i).No Then
                    LayerFlag(i) = Cnt
                    Cnt += 1
                    Exit For
                End If
            Next
        Next
        For i As Integer = 0 To Layer.Count - 1
            If LayerFlag(i) = -1 Then
                Layer(i).No = -1
            Else
                ' Elements are found by position (LayerNo - 1 = i), so each layer's old No must
                ' equal its 1-based position. A new number never exceeds the old one, so an
                ' element already remapped cannot match a later i.
                For j As Integer = 0 To Item.Count - 1
                    If i = Item(j).LayerNo - 1 Then
                        Item(j).LayerNo = LayerFlag(Item(j).LayerNo - 1)
                    End If
                Next
                Layer(i).No = LayerFlag(i)
            End If
        Next
        Layer.RemoveAll(Function(d As CLayer) d.No = -1)
    End Sub
    Public Sub MakeFace()
        For i As Integer = 0 To Item.Count - 1
            Item(i).MakeFace()
        Next
        Return
    End Sub
    ''' <summary>
    ''' Resets one zeroed slot per layer. It then sums each element's vol and g from its face_p
    ''' triangles into the slot at LayerNo - 1, repeating the loop of CSwept34.CalVolume.
    ''' </summary>
    Public Sub CalVolume()
        LayerVolume.Clear()
        Dim numItem As New List(Of Double)
        numItem.Clear()
        LayerGravity.Clear()
        For i As Integer = 0 To Layer.Count - 1
            LayerVolume.Add(0.0)
            numItem.Add(0)
            LayerGravity.Add(New OpenTK.Vector3d(0.0, 0.0, 0.0))
        Next
        For i As Integer = 0 To Item.Count - 1
            Dim gSum As New OpenTK.Vector3d
            Dim vSum As Double = 0.0
            Item(i).vol = 0.0
            Item(i).g = New OpenTK.Vector3d(0.0, 0.0, 0.0)
            ' Each three face_p points form one triangle. Its cal_tetrahedron value against the
            ' origin adds to vol and weights its cal_tetrahedron_G point, so after the division g
            ' is a volume-weighted average.
            For j As Double = 0 To Item(i).face_p.Count / 3 - 1
                vSum = CalTool3D.cal_tetrahedron(Item(i).face_p(j * 3 + 0), Item(i).face_p(j * 3 + 1), Item(i).face_p(j * 3 + 2), New OpenTK.Vector3d(0.0, 0.0, 0.0))
                Item(i).vol += vSum
                gSum = CalTool3D.cal_tetrahedron_G(Item(i).face_p(j * 3 + 0), Item(i).face_p(j * 3 + 1), Item(i).face_p(j * 3 + 2), New OpenTK.Vector3d(0.0, 0.0, 0.0))
                gSum *= vSum
                Item(i).g += gSum
            Next
            Item(i).g = Item(i).g / Item(i).vol
            LayerVolume(Item(i).LayerNo - 1) += Item(i).vol
            numItem(Item(i).LayerNo - 1) += 1.0
            ' Weighting by vol lets the later division give the layer's combined centroid: volumes
            ' 1 and 3 at x=0 and x=4 give x = 12 / 4 = 3.
            LayerGravity(Item(i).LayerNo - 1) += Item(i).g * Item(i).vol
        Next
        For i As Integer = 0 To Layer.Count - 1
            LayerGravity(i) = LayerGravity(i) / LayerVolume(i)
        Next
        Return
    End Sub
    ''' <summary>
    ''' Tests segment la-lb against each triangle of the elements on layers with Dispflag set. It
    ''' returns the Item index of the hit with the smallest Depth and writes that hit's crossing
    ''' point to CrossPnt; with no hit it returns -1 and leaves CrossPnt as it was.
    ''' </summary>
    Public Function PickParts(ByVal la As OpenTK.Vector3d, ByVal lb As OpenTK.Vector3d, ByRef CrossPnt As OpenTK.Vector3d) As Integer
        PickedItem.Clear()
        For i As Integer = 0 To Item.Count - 1
            If Layer(Item(i).LayerNo - 1).Dispflag Then
                Dim CrossPoint As New OpenTK.Vector3d(0.0, 0.0, 0.0)
                Dim Depth As Double = 0.0
                For j As Double = 0 To Item(i).face_p.Count / 3 - 1
                    If CalTool3D.detectIsIntersectedLineSegmentAndPolygon(la, lb, Item(i).face_p(j * 3 + 0), Item(i).face_p(j * 3 + 1), Item(i).face_p(j * 3 + 2), CrossPoint, Depth) Then
                        PickedItem.Add(New CPickedItem(i, j, -1, Depth, CrossPoint))
                    End If
                Next
            End If
        Next
        If PickedItem.Count = 0 Then
            PickParts = -1
        Else
            Dim inearest As Integer = -1
            Dim dep As Double = 9999999.0
            For i As Integer = 0 To PickedItem.Count - 1
                ' Strict < keeps the first of equally deep hits, and a Depth at or above 9999999
                ' is never chosen.
                If PickedItem(i).Depth < dep Then
                    dep = PickedItem(i).Depth
                    inearest = PickedItem(i).ItemIdx
                    CrossPnt = PickedItem(i).CrossPoint
                End If
            Next
            PickParts = inearest
        End If
    End Function
    ''' <summary>
    ''' Finds the nearest hit triangle as PickParts does, then looks at the triangle's three corners
    ''' that lie closer than gosa to the crossing point. It returns 1 with ItemIdx set to the
    ''' element and PntIdx to the nearest such corner's face_p index, otherwise -1. ItemIdx and
    ''' PntIdx are reset only once some triangle is hit.
    ''' </summary>
    Public Function PickPoint(ByVal la As OpenTK.Vector3d, ByVal lb As OpenTK.Vector3d, ByVal gosa As Double, ByRef ItemIdx As Integer, ByRef PntIdx As Integer) As Integer
        PickedItem.Clear()
        For i As Integer = 0 To Item.Count - 1
            If Layer(Item(i).LayerNo - 1).Dispflag Then
                Dim CrossPoint As New OpenTK.Vector3d(0.0, 0.0, 0.0)
                Dim Depth As Double = 0.0
                For j As Double = 0 To Item(i).face_p.Count / 3 - 1
                    If CalTool3D.detectIsIntersectedLineSegmentAndPolygon(la, lb, Item(i).face_p(j * 3 + 0), Item(i).face_p(j * 3 + 1), Item(i).face_p(j * 3 + 2), CrossPoint, Depth) Then
                        PickedItem.Add(New CPickedItem(i, j, -1, Depth, CrossPoint))
                    End If
                Next
            End If
        Next
        If PickedItem.Count = 0 Then
            PickPoint = -1
        Else
            Dim inearest As Integer = -1
            Dim ipicked As Integer = -1
            Dim iPly As Integer = 0
            Dim dep As Double = 9999999.0
            For i As Integer = 0 To PickedItem.Count - 1
                If PickedItem(i).Depth < dep Then
                    dep = PickedItem(i).Depth
                    inearest = PickedItem(i).ItemIdx
                    iPly = PickedItem(i).PolygonIdx
                    ipicked = i
                End If
            Next
            '変数セット
            Dim idx As Integer = -1
            ItemIdx = -1
            PntIdx = -1
            Dim mindis As Double = 99999.9
            For i As Integer = 0 To 2
                ' Example: with gosa 0.1 and corner distances 0.05, 0.3 and 0.02, corners 0 and 2
                ' pass and corner 2 wins, so PntIdx = iPly*3 + 2.
                Dim dis As Double = (Item(inearest).face_p(iPly * 3 + i) - PickedItem(ipicked).CrossPoint).Length
                If dis < gosa Then
                    If dis < mindis Then
                        ItemIdx = inearest
                        PntIdx = iPly * 3 + i
                        mindis = dis
                        idx = 1
                    End If
                End If
            Next
            PickPoint = idx
        End If
    End Function
    ''' <summary>
    ''' Mouse states of the 3D view. Values below DirectPick navigate; DirectPick and above pick.
    ''' </summary>
    Public Enum MsState
        None = -1
        RotatingEye = 0
        PaningEye = 1
        DirectPick = 10
        PickVolume = 11
        PickPntElevation = 12
        PickMeasureLength = 13
        PickPntMeasureLength = 14
        PickLayer = 15
    End Enum
End Class
