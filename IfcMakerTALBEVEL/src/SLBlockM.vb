''' <summary>
''' Builds the 3D solids for one block from its dimension fields and appends them, with their
''' layers, to the parts container passed in. Make3DModel first works out a cross-section profile in
''' the X–Z plane as numbered points in ix/iy. It then registers layers in Plt.Layer, either one per
''' part or one shared layer depending on psFlag. Next it creates swept, prism and pyramid solids
''' from that profile, placed along Y by Ls(0), FhT, Hn and L, and adds each one to Plt.Item. A
''' final loop splits the region under the profile into horizontal bands, one per Ura entry, and
''' gives each band its own layer.
''' </summary>
Public Class SLBlockM
    Inherits TalbevelBlockInfo
    Public LType As Integer = 1
    ''' <summary>
    ''' B moves points 5 to 8 in X and sets the base slab width. L is the front wall's sweep length
    ''' and the Y extent from which far-side band pieces are mirrored. H sets the height of point 2
    ''' above the origin.
    ''' </summary>
    Public B, L, H As Double
    ''' <summary>
    ''' SfVh is the height of point 1 and SfSb the X offset of point 2. Sf is the normal offset from
    ''' point 2 to point 3 and also gates the front wall. Bp is the base slab sweep length and the
    ''' height of point 7.
    ''' </summary>
    Public Sf, SfVh, SfSb, Bp As Double
    ''' <summary>
    ''' FhT is the Y thickness of the buttress solids and the gap between paired haunch pieces. FhSh
    ''' and FhSb are the vertical and horizontal sizes of the cut at point 5, used only when both
    ''' exceed 0.0001.
    ''' </summary>
    Public FhT, FhSh, FhSb As Double
    ''' <summary>
    ''' Ls(0) is the Y offset from PlaceP.Y to the near face of the buttress. Only element 0 is read
    ''' in this method.
    ''' </summary>
    Public Ls(1) As Double
    ''' <summary>
    ''' Hn is the normal offset from point 3 to point 4 and the Y depth of every haunch wedge. All
    ''' haunch and rear-toe pieces are skipped when it is 0.0001 or less.
    ''' </summary>
    Public Hn As Double
    ''' <summary>
    ''' Make3DModel sets this to 1 when the corner cut is active and to 0 otherwise, then reads it
    ''' in the band loop. Being public, it keeps the value from the last call.
    ''' </summary>
    Public FhCutSw As Integer
    ''' <summary>
    ''' Each entry gets one layer, named and coloured from the entry, and one horizontal band whose
    ''' thickness comes from its SlT(0). The band loop reads lNo1List.Item(6), so at least one entry
    ''' is needed.
    ''' </summary>
    Public Ura As New List(Of NakaUraM)
    ''' <summary>
    ''' New layer numbers start at the current Plt.Layer count plus one, so each call numbers its
    ''' layers after any already added. n, the current block count, is stored in every layer this
    ''' call creates.
    ''' </summary>
    Public Overrides Sub Make3DModel(ByVal Plt As AsPltParts, ByVal psFlag As Integer)
        ' Only indices 0 to 16 are filled. iy holds Z values, so the profile lies in the X–Z plane
        ' and Y is left free for the sweeps and band extents.
        Dim ix(20), iy(20) As Double
        Dim ix1, iy1, ix2, iy2 As Double
        Dim m As Integer = Plt.Layer.Count()
        Dim n As Integer = Plt.Block.Count()
        Dim lNo As Integer
        Dim lNo1List As New List(Of Integer)
        ' Points 0 to 2 run up the front face: the origin, a point SfVh higher, and a point SfSb
        ' across and H above the origin.
        ix(0) = PlaceP.X : iy(0) = PlaceP.Z
        ix(1) = ix(0) : iy(1) = iy(0) + SfVh
        ix(2) = ix(1) + SfSb : iy(2) = iy(0) + H
        ' Th is the tilt of face 1–2 away from vertical. For example, SfSb = 1 and H − SfVh = 1
        ' give 45°, while SfSb = 0 gives 0, a vertical face.
        Dim Th As Double = Math.Atan(SfSb / (H - SfVh))
        ' (cos Th, −sin Th) is the unit normal to face 1–2, so point 3 is point 2 moved Sf off the
        ' face. With Th = 0, point 3 is (ix(2) + Sf, iy(2)).
        ix(3) = ix(2) + Sf * Math.Cos(Th) : iy(3) = iy(2) - Sf * Math.Sin(Th)
        ' Point 4 continues along the same normal for another Hn.
        ix(4) = ix(3) + Hn * Math.Cos(Th) : iy(4) = iy(3) - Hn * Math.Sin(Th)
        ' Points 5 to 8 share the X value origin + B. Point 5 is at the height of point 4, point 6
        ' at Bp + Hn, point 7 at Bp, and point 8 at the origin height.
        ix(5) = ix(0) + B : iy(5) = iy(4)
        ix(6) = ix(5) : iy(6) = iy(0) + Bp + Hn
        ix(7) = ix(6) : iy(7) = iy(6) - Hn
        ix(8) = ix(7) : iy(8) = iy(0)
        ' ix1/iy1/ix2/iy2 are scratch outputs that each helper call overwrites, so each result is
        ' copied into ix/iy before the next call. Point 9 comes from the horizontal line at iy(6),
        ' passed with x from −100 to 100, and the line from point 3 to the second helper output.
        Cal_vrt(ix(2), iy(2), ix(1), iy(1), Sf, ix1, iy1)
        CalTool.Cal_hrz(ix(3), iy(3), ix1, iy1, 1.0, ix2, iy2)
        Cal_ktn(-100.0, iy(6), 100.0, iy(6), ix(3), iy(3), ix2, iy2, ix1, iy1)
        ix(9) = ix1 : iy(9) = iy1
        ' Point 10 repeats the same chain one step further: from points 3 and 9 with distance Hn,
        ' then from point 4, against the horizontal line at iy(7).
        Cal_vrt(ix(3), iy(3), ix(9), iy(9), Hn, ix1, iy1)
        CalTool.Cal_hrz(ix(4), iy(4), ix1, iy1, 1.0, ix2, iy2)
        Cal_ktn(-100.0, iy(7), 100.0, iy(7), ix(4), iy(4), ix2, iy2, ix1, iy1)
        ix(10) = ix1 : iy(10) = iy1
        Cal_ktn(ix(3), iy(3), ix(9), iy(9), ix(7), iy(7), ix(10), iy(10), ix1, iy1)
        ix(11) = ix1 : iy(11) = iy1
        Cal_ktn(ix(6), iy(6), ix(9), iy(9), ix(4), iy(4), ix(10), iy(10), ix1, iy1)
        ix(12) = ix1 : iy(12) = iy1
        Cal_ktn(ix(1), iy(1), ix(2), iy(2), ix(3), iy(3), ix(0), iy(3), ix1, iy1)
        ix(13) = ix1 : iy(13) = iy1
        Cal_ktn(ix(3), iy(3), ix(11), iy(11), ix(4), iy(4), ix(0), iy(4), ix1, iy1)
        ix(14) = ix1 : iy(14) = iy1
        ' The corner cut at point 5 runs FhSb left along the top and FhSh down the side. It is
        ' taken only when both sizes exceed 0.0001.
        If FhSb > 0.0001 And FhSh > 0.0001 Then

            ix(15) = ix(5) - FhSb : iy(15) = iy(5)

            ix(16) = ix(5) : iy(16) = iy(5) - FhSh
            FhCutSw = 1
        Else
            ' With no cut, points 15 and 16 collapse onto point 5 so that later reads still get
            ' defined coordinates. FhCutSw = 0 then keeps the band loop from adding cut pieces.
            ix(15) = ix(5) : iy(15) = iy(5)
            ix(16) = ix(5) : iy(16) = iy(5)
            FhCutSw = 0
        End If
        ' Example with m = 10 and two Ura entries. psFlag 0 gives part layers 11 to 16 and Ura
        ' layers 17 and 18; any other psFlag gives six copies of 11 followed by 12 and 13.
        If psFlag = 0 Then
            For i = 1 To 6
                lNo1List.Add(m + i)
            Next
            For i = 1 To Ura.Count()
                lNo1List.Add(m + 6 + i)
            Next
            'レイヤー登録(Stg)

            Plt.Layer.Add(New CLayer(lNo1List.Item(0), "底版", n, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(lNo1List.Item(1), "前壁", n, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(lNo1List.Item(2), "扶壁", n, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(lNo1List.Item(3), "鉛直ハンチ", n, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(lNo1List.Item(4), "水平ハンチ", n, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(lNo1List.Item(5), "隅角ハンチ", n, clR, clG, clB, clA))
            ' Ura layers take their name and colour from the entry itself, not from the block.
            For i = 0 To Ura.Count() - 1
                Plt.Layer.Add(New CLayer(lNo1List.Item(6 + i), Ura.Item(i).Name, n, Ura.Item(i).R, Ura.Item(i).G, Ura.Item(i).B, Ura.Item(i).A))
            Next
        Else
            ' All six part slots get the same number m + 1, so every later lookup of Item(0) to
            ' Item(5) lands on the one layer registered below under the block's Name.
            For i = 1 To 6
                lNo1List.Add(m + 1)
            Next
            For i = 1 To Ura.Count()
                lNo1List.Add(m + 1 + i)
            Next
            'レイヤー登録(Mem)

            Plt.Layer.Add(New CLayer(lNo1List.Item(0), Name, n, clR, clG, clB, clA))
            ' Ura numbers start at m + 2 here, so they still follow the single shared layer
            ' directly.
            For i = 0 To Ura.Count() - 1
                Plt.Layer.Add(New CLayer(lNo1List.Item(6 + i), Ura.Item(i).Name, n, Ura.Item(i).R, Ura.Item(i).G, Ura.Item(i).B, Ura.Item(i).A))
            Next
        End If

        '底版
        lNo = lNo1List.Item(0)
        ' The base slab is a B by L rectangle at the Z of PlaceP, with sweep length Bp and the
        ' xy_z setting. It is skipped when Bp is 0.0001 or less.
        If Bp > 0.0001 Then
            Dim Sld1 = New CSwept34
            Sld1.nPnt = 4
            Sld1.Pnt(0).X = PlaceP.X : Sld1.Pnt(0).Y = PlaceP.Y : Sld1.Pnt(0).Z = PlaceP.Z
            Sld1.Pnt(1).X = Sld1.Pnt(0).X + B : Sld1.Pnt(1).Y = Sld1.Pnt(0).Y : Sld1.Pnt(1).Z = Sld1.Pnt(0).Z
            Sld1.Pnt(2).X = Sld1.Pnt(1).X : Sld1.Pnt(2).Y = Sld1.Pnt(1).Y + L : Sld1.Pnt(2).Z = Sld1.Pnt(0).Z
            Sld1.Pnt(3).X = Sld1.Pnt(0).X : Sld1.Pnt(3).Y = Sld1.Pnt(2).Y : Sld1.Pnt(3).Z = Sld1.Pnt(0).Z
            Sld1.length = Bp
            Sld1.hk = Houkou.xy_z
            Sld1.LayerNo = lNo : Sld1.cR = -1 : Sld1.cG = -1 : Sld1.cB = -1 : Sld1.cA = -1
            Plt.Item.Add(Sld1)
        End If

        '前壁
        lNo = lNo1List.Item(1)
        ' The front wall is the quad 1, 11, 3, 2 set at Y = PlaceP.Y and swept over the full L
        ' with the xz_y setting.
        If Sf > 0.0001 Then
            Dim Sld1 = New CSwept34
            Sld1.nPnt = 4
            Sld1.Pnt(0).X = ix(1) : Sld1.Pnt(0).Y = PlaceP.Y : Sld1.Pnt(0).Z = iy(1)
            Sld1.Pnt(1).X = ix(11) : Sld1.Pnt(1).Y = Sld1.Pnt(0).Y : Sld1.Pnt(1).Z = iy(11)
            Sld1.Pnt(2).X = ix(3) : Sld1.Pnt(2).Y = Sld1.Pnt(0).Y : Sld1.Pnt(2).Z = iy(3)
            Sld1.Pnt(3).X = ix(2) : Sld1.Pnt(3).Y = Sld1.Pnt(0).Y : Sld1.Pnt(3).Z = iy(2)
            Sld1.length = L
            Sld1.hk = Houkou.xz_y
            Sld1.LayerNo = lNo : Sld1.cR = -1 : Sld1.cG = -1 : Sld1.cB = -1 : Sld1.cA = -1
            Plt.Item.Add(Sld1)
            ' This adds the triangle between point 1, point 11 and the point at point 1's X and
            ' point 11's height. It is added only when the face slopes and Bp differs from SfVh.
            If Math.Abs(Bp - SfVh) > 0.0001 And (SfSb > 0.0001) Then
                Dim Sld As New CSwept34
                Sld.nPnt = 3
                Sld.Pnt(0).X = ix(1) : Sld.Pnt(0).Y = PlaceP.Y : Sld.Pnt(0).Z = iy(11)
                Sld.Pnt(1).X = ix(11) : Sld.Pnt(1).Y = Sld.Pnt(0).Y : Sld.Pnt(1).Z = iy(11)
                Sld.Pnt(2).X = ix(1) : Sld.Pnt(2).Y = Sld.Pnt(0).Y : Sld.Pnt(2).Z = iy(1)
                Sld.length = L
                Sld.hk = Houkou.xz_y
                Sld.LayerNo = lNo : Sld.cR = -1 : Sld.cG = -1 : Sld.cB = -1 : Sld.cA = -1
                Plt.Item.Add(Sld)
            End If
        End If

        '扶壁
        lNo = lNo1List.Item(2)
        ' Buttress pieces all start at Y = PlaceP.Y + Ls(0) and are swept by FhT. The whole group
        ' is skipped when FhT is 0.0001 or less.
        If FhT > 0.0001 Then
            ' On a sloped face, two triangles fill the region beside it: 11, (x of 14, height of
            ' 11), 14 and 3, 14, 4.
            If SfSb > 0.0001 Then
                Dim Sld1 = New CSwept34
                Sld1.nPnt = 3
                Sld1.Pnt(0).X = ix(11) : Sld1.Pnt(0).Y = PlaceP.Y + Ls(0) : Sld1.Pnt(0).Z = iy(11)
                Sld1.Pnt(1).X = ix(14) : Sld1.Pnt(1).Y = Sld1.Pnt(0).Y : Sld1.Pnt(1).Z = iy(11)
                Sld1.Pnt(2).X = ix(14) : Sld1.Pnt(2).Y = Sld1.Pnt(0).Y : Sld1.Pnt(2).Z = iy(14)
                Sld1.length = FhT
                Sld1.hk = Houkou.xz_y
                Sld1.LayerNo = lNo : Sld1.cR = -1 : Sld1.cG = -1 : Sld1.cB = -1 : Sld1.cA = -1 : Plt.Item.Add(Sld1)
                Dim Sld2 = New CSwept34
                Sld2.nPnt = 3
                Sld2.Pnt(0).X = ix(3) : Sld2.Pnt(0).Y = PlaceP.Y + Ls(0) : Sld2.Pnt(0).Z = iy(3)
                Sld2.Pnt(1).X = ix(14) : Sld2.Pnt(1).Y = Sld2.Pnt(0).Y : Sld2.Pnt(1).Z = iy(14)
                Sld2.Pnt(2).X = ix(4) : Sld2.Pnt(2).Y = Sld2.Pnt(0).Y : Sld2.Pnt(2).Z = iy(4)
                Sld2.length = FhT
                Sld2.hk = Houkou.xz_y
                Sld2.LayerNo = lNo : Sld2.cR = -1 : Sld2.cG = -1 : Sld2.cB = -1 : Sld2.cA = -1 : Plt.Item.Add(Sld2)
            End If
            ' With the cut active, two quads meet at point 15 and leave the triangle 15, 5, 16
            ' empty. Otherwise a single quad runs from point 14 out to points 7 and 5.
            If FhSb > 0.0001 And FhSh > 0.0001 Then
                Dim Sld1 = New CSwept34
                Sld1.nPnt = 4
                Sld1.Pnt(0).X = ix(14) : Sld1.Pnt(0).Y = PlaceP.Y + Ls(0) : Sld1.Pnt(0).Z = iy(14)
                Sld1.Pnt(1).X = ix(14) : Sld1.Pnt(1).Y = Sld1.Pnt(0).Y : Sld1.Pnt(1).Z = iy(7)
                Sld1.Pnt(2).X = ix(15) : Sld1.Pnt(2).Y = Sld1.Pnt(0).Y : Sld1.Pnt(2).Z = iy(7)
                Sld1.Pnt(3).X = ix(15) : Sld1.Pnt(3).Y = Sld1.Pnt(0).Y : Sld1.Pnt(3).Z = iy(15)
                Sld1.length = FhT
                Sld1.hk = Houkou.xz_y
                Sld1.LayerNo = lNo : Sld1.cR = -1 : Sld1.cG = -1 : Sld1.cB = -1 : Sld1.cA = -1 : Plt.Item.Add(Sld1)
                Dim Sld2 = New CSwept34
                Sld2.nPnt = 4
                Sld2.Pnt(0).X = ix(15) : Sld2.Pnt(0).Y = PlaceP.Y + Ls(0) : Sld2.Pnt(0).Z = iy(15)
                Sld2.Pnt(1).X = ix(15) : Sld2.Pnt(1).Y = Sld2.Pnt(0).Y : Sld2.Pnt(1).Z = iy(7)
                Sld2.Pnt(2).X = ix(7) : Sld2.Pnt(2).Y = Sld2.Pnt(0).Y : Sld2.Pnt(2).Z = iy(7)
                Sld2.Pnt(3).X = ix(16) : Sld2.Pnt(3).Y = Sld2.Pnt(0).Y : Sld2.Pnt(3).Z = iy(16)
                Sld2.length = FhT
                Sld2.hk = Houkou.xz_y
                Sld2.LayerNo = lNo : Sld2.cR = -1 : Sld2.cG = -1 : Sld2.cB = -1 : Sld2.cA = -1 : Plt.Item.Add(Sld2)
            Else
                Dim Sld4 = New CSwept34
                Sld4.nPnt = 4
                ' iy(15) equals iy(5) on this branch, because point 15 was collapsed onto point 5.
                Sld4.Pnt(0).X = ix(14) : Sld4.Pnt(0).Y = PlaceP.Y + Ls(0) : Sld4.Pnt(0).Z = iy(15)
                Sld4.Pnt(1).X = ix(14) : Sld4.Pnt(1).Y = Sld4.Pnt(0).Y : Sld4.Pnt(1).Z = iy(7)
                Sld4.Pnt(2).X = ix(7) : Sld4.Pnt(2).Y = Sld4.Pnt(0).Y : Sld4.Pnt(2).Z = iy(7)
                Sld4.Pnt(3).X = ix(5) : Sld4.Pnt(3).Y = Sld4.Pnt(0).Y : Sld4.Pnt(3).Z = iy(5)
                Sld4.length = FhT
                Sld4.hk = Houkou.xz_y
                Sld4.LayerNo = lNo : Sld4.cR = -1 : Sld4.cG = -1 : Sld4.cB = -1 : Sld4.cA = -1 : Plt.Item.Add(Sld4)
            End If
        End If

        '鉛直ハンチ
        lNo = lNo1List.Item(3)
        ' Each vertical-haunch wedge pairs the triangle on points 11 and 10 with the matching one
        ' on points 3 and 4. The first wedge reaches Hn back from the buttress near face; the
        ' second starts at the far face, Ls(0) + FhT, and reaches Hn forward.
        If Hn > 0.0001 Then
            Dim Prs1 = New CPrism34
            Prs1.Pnt(0).X = ix(11) : Prs1.Pnt(0).Y = PlaceP.Y + Ls(0) : Prs1.Pnt(0).Z = iy(11)
            Prs1.Pnt(1).X = ix(10) : Prs1.Pnt(1).Y = Prs1.Pnt(0).Y : Prs1.Pnt(1).Z = iy(10)
            Prs1.Pnt(2).X = ix(11) : Prs1.Pnt(2).Y = Prs1.Pnt(0).Y - Hn : Prs1.Pnt(2).Z = iy(11)
            Prs1.Pnt(3).X = ix(3) : Prs1.Pnt(3).Y = Prs1.Pnt(0).Y : Prs1.Pnt(3).Z = iy(3)
            Prs1.Pnt(4).X = ix(4) : Prs1.Pnt(4).Y = Prs1.Pnt(1).Y : Prs1.Pnt(4).Z = iy(4)
            Prs1.Pnt(5).X = ix(3) : Prs1.Pnt(5).Y = Prs1.Pnt(2).Y : Prs1.Pnt(5).Z = iy(3)
            ' The six points form two matching triplets, Pnt(0 to 2) and Pnt(3 to 5), which differ
            ' only in X and Z.
            Prs1.nPnt = 6
            Prs1.mPnt = 3
            Prs1.LayerNo = lNo : Prs1.cR = -1 : Prs1.cG = -1 : Prs1.cB = -1 : Prs1.cA = -1
            Plt.Item.Add(Prs1)
            Dim Prs2 = New CPrism34
            Prs2.Pnt(0).X = ix(11) : Prs2.Pnt(0).Y = PlaceP.Y + Ls(0) + FhT : Prs2.Pnt(0).Z = iy(11)
            Prs2.Pnt(1).X = ix(11) : Prs2.Pnt(1).Y = Prs2.Pnt(0).Y + Hn : Prs2.Pnt(1).Z = iy(11)
            Prs2.Pnt(2).X = ix(10) : Prs2.Pnt(2).Y = Prs2.Pnt(0).Y : Prs2.Pnt(2).Z = iy(10)
            Prs2.Pnt(3).X = ix(3) : Prs2.Pnt(3).Y = Prs2.Pnt(0).Y : Prs2.Pnt(3).Z = iy(3)
            Prs2.Pnt(4).X = ix(3) : Prs2.Pnt(4).Y = Prs2.Pnt(1).Y : Prs2.Pnt(4).Z = iy(3)
            Prs2.Pnt(5).X = ix(4) : Prs2.Pnt(5).Y = Prs2.Pnt(2).Y : Prs2.Pnt(5).Z = iy(4)
            Prs2.nPnt = 6
            Prs2.mPnt = 3
            Prs2.LayerNo = lNo : Prs2.cR = -1 : Prs2.cG = -1 : Prs2.cB = -1 : Prs2.cA = -1
            Plt.Item.Add(Prs2)
        End If

        '水平ハンチ
        lNo = lNo1List.Item(4)
        ' These wedges follow the same pattern as the vertical haunch but are built on points 12
        ' and 10 paired with points 6 and 7.
        If Hn > 0.0001 Then
            Dim Prs1 = New CPrism34
            Prs1.Pnt(0).X = ix(12) : Prs1.Pnt(0).Y = PlaceP.Y + Ls(0) : Prs1.Pnt(0).Z = iy(12)
            Prs1.Pnt(1).X = ix(10) : Prs1.Pnt(1).Y = Prs1.Pnt(0).Y : Prs1.Pnt(1).Z = iy(10)
            Prs1.Pnt(2).X = ix(10) : Prs1.Pnt(2).Y = Prs1.Pnt(0).Y - Hn : Prs1.Pnt(2).Z = iy(10)
            Prs1.Pnt(3).X = ix(6) : Prs1.Pnt(3).Y = Prs1.Pnt(0).Y : Prs1.Pnt(3).Z = iy(6)
            Prs1.Pnt(4).X = ix(7) : Prs1.Pnt(4).Y = Prs1.Pnt(1).Y : Prs1.Pnt(4).Z = iy(7)
            Prs1.Pnt(5).X = ix(7) : Prs1.Pnt(5).Y = Prs1.Pnt(2).Y : Prs1.Pnt(5).Z = iy(7)
            Prs1.nPnt = 6
            Prs1.mPnt = 3
            Prs1.LayerNo = lNo : Prs1.cR = -1 : Prs1.cG = -1 : Prs1.cB = -1 : Prs1.cA = -1
            Plt.Item.Add(Prs1)
            Dim Prs2 = New CPrism34
            Prs2.Pnt(0).X = ix(12) : Prs2.Pnt(0).Y = PlaceP.Y + Ls(0) + FhT : Prs2.Pnt(0).Z = iy(12)
            Prs2.Pnt(1).X = ix(10) : Prs2.Pnt(1).Y = Prs2.Pnt(0).Y + Hn : Prs2.Pnt(1).Z = iy(10)
            Prs2.Pnt(2).X = ix(10) : Prs2.Pnt(2).Y = Prs2.Pnt(0).Y : Prs2.Pnt(2).Z = iy(10)
            Prs2.Pnt(3).X = ix(6) : Prs2.Pnt(3).Y = Prs2.Pnt(0).Y : Prs2.Pnt(3).Z = iy(6)
            Prs2.Pnt(4).X = ix(7) : Prs2.Pnt(4).Y = Prs2.Pnt(1).Y : Prs2.Pnt(4).Z = iy(7)
            Prs2.Pnt(5).X = ix(7) : Prs2.Pnt(5).Y = Prs2.Pnt(2).Y : Prs2.Pnt(5).Z = iy(7)
            Prs2.nPnt = 6
            Prs2.mPnt = 3
            Prs2.LayerNo = lNo : Prs2.cR = -1 : Prs2.cG = -1 : Prs2.cB = -1 : Prs2.cA = -1
            Plt.Item.Add(Prs2)
        End If

        '後趾部の上下面
        lNo = lNo1List.Item(4)
        ' These reuse the horizontal-haunch layer, Item(4). Triangle 11, 10, 9 is swept from the
        ' block's start edge for Ls(0) − Hn, ending where the near wedge begins, so Ls(0) has to
        ' exceed Hn to give a positive length.
        If Hn > 0.0001 Then
            Dim Sld1 = New CSwept34
            Sld1.nPnt = 3
            Sld1.Pnt(0).X = ix(11) : Sld1.Pnt(0).Y = PlaceP.Y : Sld1.Pnt(0).Z = iy(11)
            Sld1.Pnt(1).X = ix(10) : Sld1.Pnt(1).Y = Sld1.Pnt(0).Y : Sld1.Pnt(1).Z = iy(10)
            Sld1.Pnt(2).X = ix(9) : Sld1.Pnt(2).Y = Sld1.Pnt(0).Y : Sld1.Pnt(2).Z = iy(9)
            Sld1.length = Ls(0) - Hn
            Sld1.hk = Houkou.xz_y
            Sld1.LayerNo = lNo : Sld1.cR = -1 : Sld1.cG = -1 : Sld1.cB = -1 : Sld1.cA = -1
            Plt.Item.Add(Sld1)
            Dim Sld2 = New CSwept34
            Sld2.nPnt = 3
            ' Example: Ls(0) = 4, FhT = 1 and Hn = 0.5 place this piece from PlaceP.Y + 5.5 to
            ' PlaceP.Y + 9. The band loop mirrors its far pieces from PlaceP.Y + L, so the two
            ' layouts meet only when L = 2·Ls(0) + FhT.
            Sld2.Pnt(0).X = ix(11) : Sld2.Pnt(0).Y = PlaceP.Y + Ls(0) + FhT + Hn : Sld2.Pnt(0).Z = iy(11)
            Sld2.Pnt(1).X = ix(10) : Sld2.Pnt(1).Y = Sld2.Pnt(0).Y : Sld2.Pnt(1).Z = iy(10)
            Sld2.Pnt(2).X = ix(9) : Sld2.Pnt(2).Y = Sld2.Pnt(0).Y : Sld2.Pnt(2).Z = iy(9)
            Sld2.length = Ls(0) - Hn
            Sld2.hk = Houkou.xz_y
            Sld2.LayerNo = lNo : Sld2.cR = -1 : Sld2.cG = -1 : Sld2.cB = -1 : Sld2.cA = -1
            Plt.Item.Add(Sld2)
        End If

        '後趾部の隅角部
        lNo = lNo1List.Item(5)
        ' Two five-point pyramids are built from points 9, 10, 11 and 12 across the Hn span on
        ' each side of the buttress, on the corner-haunch layer Item(5).
        If Hn > 0.0001 Then
            Dim Prm1 = New CPyramid4
            Prm1.Pnt(0).X = ix(9) : Prm1.Pnt(0).Y = PlaceP.Y + Ls(0) - Hn : Prm1.Pnt(0).Z = iy(9)
            Prm1.Pnt(1).X = ix(12) : Prm1.Pnt(1).Y = Prm1.Pnt(0).Y + Hn : Prm1.Pnt(1).Z = iy(12)
            Prm1.Pnt(2).X = ix(10) : Prm1.Pnt(2).Y = Prm1.Pnt(1).Y : Prm1.Pnt(2).Z = iy(10)
            Prm1.Pnt(3).X = ix(11) : Prm1.Pnt(3).Y = Prm1.Pnt(0).Y : Prm1.Pnt(3).Z = iy(11)
            Prm1.Pnt(4).X = ix(10) : Prm1.Pnt(4).Y = Prm1.Pnt(0).Y : Prm1.Pnt(4).Z = iy(10)
            Prm1.LayerNo = lNo : Prm1.cR = -1 : Prm1.cG = -1 : Prm1.cB = -1 : Prm1.cA = -1
            Plt.Item.Add(Prm1)
            Dim Prm2 = New CPyramid4
            Prm2.Pnt(0).X = ix(12) : Prm2.Pnt(0).Y = PlaceP.Y + Ls(0) + FhT : Prm2.Pnt(0).Z = iy(12)
            Prm2.Pnt(1).X = ix(9) : Prm2.Pnt(1).Y = Prm2.Pnt(0).Y + Hn : Prm2.Pnt(1).Z = iy(9)
            Prm2.Pnt(2).X = ix(11) : Prm2.Pnt(2).Y = Prm2.Pnt(1).Y : Prm2.Pnt(2).Z = iy(11)
            Prm2.Pnt(3).X = ix(10) : Prm2.Pnt(3).Y = Prm2.Pnt(0).Y : Prm2.Pnt(3).Z = iy(10)
            Prm2.Pnt(4).X = ix(10) : Prm2.Pnt(4).Y = Prm2.Pnt(2).Y : Prm2.Pnt(4).Z = iy(10)
            Prm2.LayerNo = lNo : Prm2.cR = -1 : Prm2.cG = -1 : Prm2.cB = -1 : Prm2.cA = -1
            Plt.Item.Add(Prm2)
        End If

        ' The xp points are scratch vertices, overwritten for each piece before being copied into
        ' a solid.
        Dim xp(10) As OpenTK.Vector3d '中壁のハンチの形状座標
        For i = 0 To 10
            xp(i) = New OpenTK.Vector3d()
        Next

        ' Band k uses layer lNo + k, which equals lNo1List.Item(6 + k) in both psFlag modes
        ' because the Ura numbers are consecutive.
        lNo = lNo1List.Item(6)
        Dim iyb As Double
        Dim ixT1, ixT2 As Double
        Dim ixL1, ixL2 As Double
        ' iyb is the top of the current band and starts at the height of point 4.
        iyb = iy(4)
        Dim iys As Double
        Dim k As Integer
        For k = 0 To Ura.Count() - 1
            ' The band bottom is iy(7) plus the SlT(0) of every later entry, so the last band ends
            ' at iy(7). Example: iy(7) = 2 with SlT values 1, 0.5 and 0.5 gives bands iy(4)→3,
            ' 3→2.5 and 2.5→2. Entry 0's SlT(0) is never read.
            iys = iy(7)
            For k1 = k + 1 To Ura.Count() - 1
                iys += Ura.Item(k1).SlT(0)
            Next
            ixT1 = ix(4) - (ix(4) - ix(10)) / (iy(4) - iy(10)) * (iy(4) - iyb)
            ixT2 = ix(14) - (ix(14) - ix(11)) / (iy(14) - iy(11)) * (iy(14) - iyb)
            ixL1 = ix(4) - (ix(4) - ix(10)) / (iy(4) - iy(10)) * (iy(4) - iys)
            ixL2 = ix(14) - (ix(14) - ix(11)) / (iy(14) - iy(11)) * (iy(14) - iys)
            ' Near-side and far-side band pieces are added only while the band top is above point
            ' 9.
            If iyb - iy(9) > 0.00001 Then
                xp(0).X = ixT2 : xp(0).Y = PlaceP.Y : xp(0).Z = iyb
                xp(1).X = xp(0).X : xp(1).Y = xp(0).Y + Ls(0) - Hn : xp(1).Z = xp(0).Z
                xp(2).X = ixT1 : xp(2).Y = xp(1).Y + Hn : xp(2).Z = xp(0).Z
                xp(3).X = ix(5) : xp(3).Y = xp(2).Y : xp(3).Z = xp(0).Z
                xp(4).X = xp(3).X : xp(4).Y = xp(0).Y : xp(4).Z = xp(0).Z
                ' When the band reaches down to point 9's height or below, the bottom face is held
                ' at iy(9), with X taken from points 9 and 12.
                If iys > iy(9) Then
                    xp(5).X = ixL2 : xp(5).Y = xp(0).Y : xp(5).Z = iys
                    xp(6).X = xp(5).X : xp(6).Y = xp(1).Y : xp(6).Z = xp(5).Z
                    xp(7).X = ixL1 : xp(7).Y = xp(2).Y : xp(7).Z = xp(5).Z
                    xp(8).X = xp(3).X : xp(8).Y = xp(3).Y : xp(8).Z = xp(5).Z
                    xp(9).X = xp(4).X : xp(9).Y = xp(4).Y : xp(9).Z = xp(5).Z
                Else
                    xp(5).X = ix(9) : xp(5).Y = xp(0).Y : xp(5).Z = iy(9)
                    xp(6).X = xp(5).X : xp(6).Y = xp(1).Y : xp(6).Z = xp(5).Z
                    xp(7).X = ix(12) : xp(7).Y = xp(2).Y : xp(7).Z = xp(5).Z
                    xp(8).X = xp(3).X : xp(8).Y = xp(3).Y : xp(8).Z = xp(5).Z
                    xp(9).X = xp(4).X : xp(9).Y = xp(4).Y : xp(9).Z = xp(5).Z
                End If
                Dim Psm1 = New CPrism34
                Psm1.Pnt(0).X = xp(0).X : Psm1.Pnt(0).Y = xp(0).Y : Psm1.Pnt(0).Z = xp(0).Z
                Psm1.Pnt(1).X = xp(2).X : Psm1.Pnt(1).Y = xp(0).Y : Psm1.Pnt(1).Z = xp(2).Z
                Psm1.Pnt(2).X = xp(2).X : Psm1.Pnt(2).Y = xp(2).Y : Psm1.Pnt(2).Z = xp(2).Z
                Psm1.Pnt(3).X = xp(1).X : Psm1.Pnt(3).Y = xp(1).Y : Psm1.Pnt(3).Z = xp(1).Z
                Psm1.Pnt(4).X = xp(5).X : Psm1.Pnt(4).Y = xp(5).Y : Psm1.Pnt(4).Z = xp(5).Z
                Psm1.Pnt(5).X = xp(7).X : Psm1.Pnt(5).Y = xp(5).Y : Psm1.Pnt(5).Z = xp(7).Z
                Psm1.Pnt(6).X = xp(7).X : Psm1.Pnt(6).Y = xp(7).Y : Psm1.Pnt(6).Z = xp(7).Z
                Psm1.Pnt(7).X = xp(6).X : Psm1.Pnt(7).Y = xp(6).Y : Psm1.Pnt(7).Z = xp(6).Z
                ' Eight points with mPnt 4: the top quad comes first and the bottom quad second.
                Psm1.nPnt = 8 : Psm1.mPnt = 4
                Psm1.LayerNo = lNo + k : Psm1.cR = -1 : Psm1.cG = -1 : Psm1.cB = -1 : Psm1.cA = -1
                Plt.Item.Add(Psm1)
                Dim Psm2 = New CPrism34
                Psm2.Pnt(0).X = xp(2).X : Psm2.Pnt(0).Y = xp(2).Y : Psm2.Pnt(0).Z = xp(2).Z
                Psm2.Pnt(1).X = xp(2).X : Psm2.Pnt(1).Y = xp(0).Y : Psm2.Pnt(1).Z = xp(2).Z
                Psm2.Pnt(2).X = xp(4).X : Psm2.Pnt(2).Y = xp(4).Y : Psm2.Pnt(2).Z = xp(4).Z
                Psm2.Pnt(3).X = xp(3).X : Psm2.Pnt(3).Y = xp(3).Y : Psm2.Pnt(3).Z = xp(3).Z
                Psm2.Pnt(4).X = xp(7).X : Psm2.Pnt(4).Y = xp(7).Y : Psm2.Pnt(4).Z = xp(7).Z
                Psm2.Pnt(5).X = xp(7).X : Psm2.Pnt(5).Y = xp(5).Y : Psm2.Pnt(5).Z = xp(7).Z
                Psm2.Pnt(6).X = xp(9).X : Psm2.Pnt(6).Y = xp(9).Y : Psm2.Pnt(6).Z = xp(9).Z
                Psm2.Pnt(7).X = xp(8).X : Psm2.Pnt(7).Y = xp(8).Y : Psm2.Pnt(7).Z = xp(8).Z
                Psm2.nPnt = 8 : Psm2.mPnt = 4
                Psm2.LayerNo = lNo + k : Psm2.cR = -1 : Psm2.cG = -1 : Psm2.cB = -1 : Psm2.cA = -1
                Plt.Item.Add(Psm2)
                ' The far side mirrors the near side, with Y measured back from PlaceP.Y + L
                ' instead of forward from PlaceP.Y.
                xp(0).X = ixT2 : xp(0).Y = PlaceP.Y + L : xp(0).Z = iyb
                xp(1).X = xp(0).X : xp(1).Y = xp(0).Y - Ls(0) + Hn : xp(1).Z = xp(0).Z
                xp(2).X = ixT1 : xp(2).Y = xp(1).Y - Hn : xp(2).Z = xp(0).Z
                xp(3).X = ix(5) : xp(3).Y = xp(2).Y : xp(3).Z = xp(0).Z
                xp(4).X = xp(3).X : xp(4).Y = xp(0).Y : xp(4).Z = xp(0).Z
                If iys > iy(9) Then
                    xp(5).X = ixL2 : xp(5).Y = xp(0).Y : xp(5).Z = iys
                    xp(6).X = xp(5).X : xp(6).Y = xp(1).Y : xp(6).Z = xp(5).Z
                    xp(7).X = ixL1 : xp(7).Y = xp(2).Y : xp(7).Z = xp(5).Z
                    xp(8).X = xp(3).X : xp(8).Y = xp(3).Y : xp(8).Z = xp(5).Z
                    xp(9).X = xp(4).X : xp(9).Y = xp(4).Y : xp(9).Z = xp(5).Z
                Else
                    xp(5).X = ix(9) : xp(5).Y = xp(0).Y : xp(5).Z = iy(9)
                    xp(6).X = xp(5).X : xp(6).Y = xp(1).Y : xp(6).Z = xp(5).Z
                    xp(7).X = ix(12) : xp(7).Y = xp(2).Y : xp(7).Z = xp(5).Z
                    xp(8).X = xp(3).X : xp(8).Y = xp(3).Y : xp(8).Z = xp(5).Z
                    xp(9).X = xp(4).X : xp(9).Y = xp(4).Y : xp(9).Z = xp(5).Z
                End If
                Dim Psm3 = New CPrism34
                Psm3.Pnt(0).X = xp(0).X : Psm3.Pnt(0).Y = xp(0).Y : Psm3.Pnt(0).Z = xp(0).Z
                Psm3.Pnt(1).X = xp(1).X : Psm3.Pnt(1).Y = xp(1).Y : Psm3.Pnt(1).Z = xp(1).Z
                Psm3.Pnt(2).X = xp(2).X : Psm3.Pnt(2).Y = xp(2).Y : Psm3.Pnt(2).Z = xp(2).Z
                Psm3.Pnt(3).X = xp(2).X : Psm3.Pnt(3).Y = xp(0).Y : Psm3.Pnt(3).Z = xp(2).Z
                Psm3.Pnt(4).X = xp(5).X : Psm3.Pnt(4).Y = xp(5).Y : Psm3.Pnt(4).Z = xp(5).Z
                Psm3.Pnt(5).X = xp(6).X : Psm3.Pnt(5).Y = xp(6).Y : Psm3.Pnt(5).Z = xp(6).Z
                Psm3.Pnt(6).X = xp(7).X : Psm3.Pnt(6).Y = xp(7).Y : Psm3.Pnt(6).Z = xp(7).Z
                Psm3.Pnt(7).X = xp(7).X : Psm3.Pnt(7).Y = xp(5).Y : Psm3.Pnt(7).Z = xp(7).Z
                Psm3.nPnt = 8 : Psm3.mPnt = 4
                Psm3.LayerNo = lNo + k : Psm3.cR = -1 : Psm3.cG = -1 : Psm3.cB = -1 : Psm3.cA = -1 : Plt.Item.Add(Psm3)
                Dim Psm4 = New CPrism34
                Psm4.Pnt(0).X = xp(2).X : Psm4.Pnt(0).Y = xp(2).Y : Psm4.Pnt(0).Z = xp(2).Z
                Psm4.Pnt(1).X = xp(3).X : Psm4.Pnt(1).Y = xp(3).Y : Psm4.Pnt(1).Z = xp(3).Z
                Psm4.Pnt(2).X = xp(4).X : Psm4.Pnt(2).Y = xp(4).Y : Psm4.Pnt(2).Z = xp(4).Z
                Psm4.Pnt(3).X = xp(2).X : Psm4.Pnt(3).Y = xp(0).Y : Psm4.Pnt(3).Z = xp(2).Z
                Psm4.Pnt(4).X = xp(7).X : Psm4.Pnt(4).Y = xp(7).Y : Psm4.Pnt(4).Z = xp(7).Z
                Psm4.Pnt(5).X = xp(8).X : Psm4.Pnt(5).Y = xp(8).Y : Psm4.Pnt(5).Z = xp(8).Z
                Psm4.Pnt(6).X = xp(9).X : Psm4.Pnt(6).Y = xp(9).Y : Psm4.Pnt(6).Z = xp(9).Z
                Psm4.Pnt(7).X = xp(7).X : Psm4.Pnt(7).Y = xp(5).Y : Psm4.Pnt(7).Z = xp(7).Z
                Psm4.nPnt = 8 : Psm4.mPnt = 4
                Psm4.LayerNo = lNo + k : Psm4.cR = -1 : Psm4.cG = -1 : Psm4.cB = -1 : Psm4.cA = -1 : Plt.Item.Add(Psm4)
            End If

            ' When the band bottom is below iy(6), pieces between heights iy(9) and iy(10) are
            ' added. Their coordinates do not depend on iyb or iys, so every band that meets this
            ' test adds the same shapes on its own layer.
            If iys < iy(6) Then
                xp(0).X = ix(9) : xp(0).Y = PlaceP.Y : xp(0).Z = iy(9)
                xp(1).X = xp(0).X : xp(1).Y = xp(0).Y + Ls(0) - Hn : xp(1).Z = xp(0).Z
                xp(2).X = ix(12) : xp(2).Y = xp(1).Y + Hn : xp(2).Z = xp(0).Z
                xp(3).X = ix(5) : xp(3).Y = xp(2).Y : xp(3).Z = xp(0).Z
                xp(4).X = xp(3).X : xp(4).Y = xp(0).Y : xp(4).Z = xp(0).Z
                xp(5).X = ix(10) : xp(5).Y = xp(0).Y : xp(5).Z = iy(10)
                xp(6).X = xp(5).X : xp(6).Y = xp(1).Y : xp(6).Z = xp(5).Z
                xp(7).X = xp(3).X : xp(7).Y = xp(6).Y : xp(7).Z = xp(5).Z
                xp(8).X = xp(4).X : xp(8).Y = xp(5).Y : xp(8).Z = xp(5).Z

                Dim Psm1 = New CPrism34
                Psm1.Pnt(0).X = xp(0).X : Psm1.Pnt(0).Y = xp(0).Y : Psm1.Pnt(0).Z = xp(0).Z
                Psm1.Pnt(1).X = xp(1).X : Psm1.Pnt(1).Y = xp(1).Y : Psm1.Pnt(1).Z = xp(1).Z
                Psm1.Pnt(2).X = xp(6).X : Psm1.Pnt(2).Y = xp(6).Y : Psm1.Pnt(2).Z = xp(6).Z
                Psm1.Pnt(3).X = xp(5).X : Psm1.Pnt(3).Y = xp(5).Y : Psm1.Pnt(3).Z = xp(5).Z
                Psm1.Pnt(4).X = xp(4).X : Psm1.Pnt(4).Y = xp(4).Y : Psm1.Pnt(4).Z = xp(4).Z
                Psm1.Pnt(5).X = xp(7).X : Psm1.Pnt(5).Y = xp(7).Y : Psm1.Pnt(5).Z = xp(4).Z
                Psm1.Pnt(6).X = xp(7).X : Psm1.Pnt(6).Y = xp(7).Y : Psm1.Pnt(6).Z = xp(7).Z
                Psm1.Pnt(7).X = xp(8).X : Psm1.Pnt(7).Y = xp(8).Y : Psm1.Pnt(7).Z = xp(8).Z
                ' The box-like piece covers points 9 to 10 across the full Y span up to the haunch
                ' start, out to ix(5).
                Psm1.nPnt = 8 : Psm1.mPnt = 4 : Psm1.LayerNo = lNo + k : Psm1.cR = -1 : Psm1.cG = -1 : Psm1.cB = -1 : Psm1.cA = -1 : Plt.Item.Add(Psm1)
                Dim Psm2 = New CPrism34
                Psm2.Pnt(0).X = xp(1).X : Psm2.Pnt(0).Y = xp(1).Y : Psm2.Pnt(0).Z = xp(1).Z
                Psm2.Pnt(1).X = xp(2).X : Psm2.Pnt(1).Y = xp(2).Y : Psm2.Pnt(1).Z = xp(2).Z
                Psm2.Pnt(2).X = xp(6).X : Psm2.Pnt(2).Y = xp(6).Y : Psm2.Pnt(2).Z = xp(6).Z
                Psm2.Pnt(3).X = xp(7).X : Psm2.Pnt(3).Y = xp(7).Y : Psm2.Pnt(3).Z = xp(4).Z
                Psm2.Pnt(4).X = xp(3).X : Psm2.Pnt(4).Y = xp(3).Y : Psm2.Pnt(4).Z = xp(3).Z
                Psm2.Pnt(5).X = xp(7).X : Psm2.Pnt(5).Y = xp(7).Y : Psm2.Pnt(5).Z = xp(7).Z
                ' The six-point piece with mPnt 3 closes the Hn-deep wedge next to the buttress
                ' face.
                Psm2.nPnt = 6 : Psm2.mPnt = 3 : Psm2.LayerNo = lNo + k
                Psm2.cR = -1 : Psm2.cG = -1 : Psm2.cB = -1 : Psm2.cA = -1 : Plt.Item.Add(Psm2)

                ' This is the far-side mirror of the previous two pieces, measured back from
                ' PlaceP.Y + L.
                xp(0).X = ix(9) : xp(0).Y = PlaceP.Y + L : xp(0).Z = iy(9)
                xp(1).X = xp(0).X : xp(1).Y = xp(0).Y - Ls(0) + Hn : xp(1).Z = xp(0).Z
                xp(2).X = ix(12) : xp(2).Y = xp(1).Y - Hn : xp(2).Z = xp(0).Z
                xp(3).X = ix(5) : xp(3).Y = xp(2).Y : xp(3).Z = xp(0).Z
                xp(4).X = xp(3).X : xp(4).Y = xp(0).Y : xp(4).Z = xp(0).Z
                xp(5).X = ix(10) : xp(5).Y = xp(0).Y : xp(5).Z = iy(10)
                xp(6).X = ix(10) : xp(6).Y = xp(1).Y : xp(6).Z = xp(5).Z
                xp(7).X = xp(3).X : xp(7).Y = xp(6).Y : xp(7).Z = xp(5).Z
                xp(8).X = xp(4).X : xp(8).Y = xp(5).Y : xp(8).Z = xp(5).Z

                Dim Psm3 = New CPrism34
                Psm3.Pnt(0).X = xp(1).X : Psm3.Pnt(0).Y = xp(1).Y : Psm3.Pnt(0).Z = xp(1).Z
                Psm3.Pnt(1).X = xp(0).X : Psm3.Pnt(1).Y = xp(0).Y : Psm3.Pnt(1).Z = xp(0).Z
                Psm3.Pnt(2).X = xp(5).X : Psm3.Pnt(2).Y = xp(5).Y : Psm3.Pnt(2).Z = xp(5).Z
                Psm3.Pnt(3).X = xp(6).X : Psm3.Pnt(3).Y = xp(6).Y : Psm3.Pnt(3).Z = xp(6).Z
                Psm3.Pnt(4).X = xp(7).X : Psm3.Pnt(4).Y = xp(7).Y : Psm3.Pnt(4).Z = xp(4).Z
                Psm3.Pnt(5).X = xp(4).X : Psm3.Pnt(5).Y = xp(4).Y : Psm3.Pnt(5).Z = xp(4).Z
                Psm3.Pnt(6).X = xp(8).X : Psm3.Pnt(6).Y = xp(8).Y : Psm3.Pnt(6).Z = xp(8).Z
                Psm3.Pnt(7).X = xp(7).X : Psm3.Pnt(7).Y = xp(7).Y : Psm3.Pnt(7).Z = xp(7).Z
                Psm3.nPnt = 8 : Psm3.mPnt = 4 : Psm3.LayerNo = lNo + k : Psm3.cR = -1 : Psm3.cG = -1 : Psm3.cB = -1 : Psm3.cA = -1 : Plt.Item.Add(Psm3)
                Dim Psm4 = New CPrism34
                Psm4.Pnt(0).X = xp(1).X : Psm4.Pnt(0).Y = xp(1).Y : Psm4.Pnt(0).Z = xp(1).Z
                Psm4.Pnt(1).X = xp(6).X : Psm4.Pnt(1).Y = xp(6).Y : Psm4.Pnt(1).Z = xp(6).Z
                Psm4.Pnt(2).X = xp(2).X : Psm4.Pnt(2).Y = xp(2).Y : Psm4.Pnt(2).Z = xp(2).Z
                Psm4.Pnt(3).X = xp(7).X : Psm4.Pnt(3).Y = xp(7).Y : Psm4.Pnt(3).Z = xp(4).Z
                Psm4.Pnt(4).X = xp(7).X : Psm4.Pnt(4).Y = xp(7).Y : Psm4.Pnt(4).Z = xp(7).Z
                Psm4.Pnt(5).X = xp(3).X : Psm4.Pnt(5).Y = xp(3).Y : Psm4.Pnt(5).Z = xp(3).Z
                Psm4.nPnt = 6 : Psm4.mPnt = 3 : Psm4.LayerNo = lNo + k
                Psm4.cR = -1 : Psm4.cG = -1 : Psm4.cB = -1 : Psm4.cA = -1 : Plt.Item.Add(Psm4)
            End If
            ' Only the first band, and only when the face slopes, gets triangular prisms on points
            ' 14, 4 and 3 at both ends. These match the triangles the buttress used on the same
            ' face.
            If k = 0 And SfSb > 0.0001 Then
                xp(0).X = ix(14) : xp(0).Y = PlaceP.Y : xp(0).Z = iy(14)
                xp(1).X = xp(0).X : xp(1).Y = xp(0).Y + Ls(0) - Hn : xp(1).Z = xp(0).Z
                xp(2).X = ix(4) : xp(2).Y = xp(1).Y + Hn : xp(2).Z = xp(0).Z
                xp(3).X = xp(2).X : xp(3).Y = xp(0).Y : xp(3).Z = xp(0).Z
                xp(4).X = ix(3) : xp(4).Y = xp(0).Y : xp(4).Z = iy(3)
                xp(5).X = ix(3) : xp(5).Y = xp(1).Y : xp(5).Z = iy(3)

                Dim Psm1 = New CPrism34
                Psm1.Pnt(0).X = xp(0).X : Psm1.Pnt(0).Y = xp(0).Y : Psm1.Pnt(0).Z = xp(0).Z
                Psm1.Pnt(1).X = xp(3).X : Psm1.Pnt(1).Y = xp(3).Y : Psm1.Pnt(1).Z = xp(3).Z
                Psm1.Pnt(2).X = xp(4).X : Psm1.Pnt(2).Y = xp(4).Y : Psm1.Pnt(2).Z = xp(4).Z
                Psm1.Pnt(3).X = xp(1).X : Psm1.Pnt(3).Y = xp(1).Y : Psm1.Pnt(3).Z = xp(1).Z
                Psm1.Pnt(4).X = xp(2).X : Psm1.Pnt(4).Y = xp(2).Y : Psm1.Pnt(4).Z = xp(2).Z
                Psm1.Pnt(5).X = xp(5).X : Psm1.Pnt(5).Y = xp(5).Y : Psm1.Pnt(5).Z = xp(5).Z
                Psm1.nPnt = 6 : Psm1.mPnt = 3 : Psm1.LayerNo = lNo + k : Psm1.cR = -1 : Psm1.cG = -1 : Psm1.cB = -1 : Psm1.cA = -1 : Plt.Item.Add(Psm1)

                xp(0).X = ix(14) : xp(0).Y = PlaceP.Y + L : xp(0).Z = iy(14)
                xp(1).X = xp(0).X : xp(1).Y = xp(0).Y - Ls(0) + Hn : xp(1).Z = xp(0).Z
                xp(2).X = ix(4) : xp(2).Y = xp(1).Y - Hn : xp(2).Z = xp(0).Z
                xp(3).X = xp(2).X : xp(3).Y = xp(0).Y : xp(3).Z = xp(0).Z
                xp(4).X = ix(3) : xp(4).Y = xp(0).Y : xp(4).Z = iy(3)
                xp(5).X = ix(3) : xp(5).Y = xp(1).Y : xp(5).Z = iy(3)
                Dim Psm2 = New CPrism34
                Psm2.Pnt(0).X = xp(0).X : Psm2.Pnt(0).Y = xp(0).Y : Psm2.Pnt(0).Z = xp(0).Z
                Psm2.Pnt(1).X = xp(4).X : Psm2.Pnt(1).Y = xp(4).Y : Psm2.Pnt(1).Z = xp(4).Z
                Psm2.Pnt(2).X = xp(3).X : Psm2.Pnt(2).Y = xp(3).Y : Psm2.Pnt(2).Z = xp(3).Z
                Psm2.Pnt(3).X = xp(1).X : Psm2.Pnt(3).Y = xp(1).Y : Psm2.Pnt(3).Z = xp(1).Z
                Psm2.Pnt(4).X = xp(5).X : Psm2.Pnt(4).Y = xp(5).Y : Psm2.Pnt(4).Z = xp(5).Z
                Psm2.Pnt(5).X = xp(2).X : Psm2.Pnt(5).Y = xp(2).Y : Psm2.Pnt(5).Z = xp(2).Z
                Psm2.nPnt = 6 : Psm2.mPnt = 3 : Psm2.LayerNo = lNo + k : Psm2.cR = -1 : Psm2.cG = -1 : Psm2.cB = -1 : Psm2.cA = -1 : Plt.Item.Add(Psm2)
            End If

            ' A cut filler is added only when the cut is active and the band top is above point
            ' 16. Dividing by FhSh is guarded, because FhCutSw = 1 requires FhSh > 0.0001.
            If FhCutSw = 1 And (iyb > iy(16)) Then
                Dim dX1, dX2 As Double
                ' The cut width shrinks linearly from FhSb at iy(5) to 0 at iy(16). Example: FhSb
                ' = 2, FhSh = 4, iy(5) = 10 and iyb = 8 give dX1 = 2 − 0.5·2 = 1.
                dX1 = FhSb - FhSb / FhSh * (iy(5) - iyb)
                dX2 = FhSb - FhSb / FhSh * (iy(5) - iys)
                ' If the band reaches point 16 or below, the filler is a triangle ending at point
                ' 16. Otherwise it is a quad that stops at iys.
                If iys <= iy(16) Then
                    xp(0).X = ix(5) : xp(0).Y = PlaceP.Y + Ls(0) : xp(0).Z = iyb
                    xp(1).X = xp(0).X - dX1 : xp(1).Y = xp(0).Y : xp(1).Z = xp(0).Z
                    xp(2).X = xp(0).X : xp(2).Y = xp(0).Y : xp(2).Z = iy(16)

                    Dim Swt1 = New CSwept34
                    Swt1.nPnt = 3
                    Swt1.Pnt(0).X = xp(0).X : Swt1.Pnt(0).Y = xp(0).Y : Swt1.Pnt(0).Z = xp(0).Z
                    Swt1.Pnt(1).X = xp(1).X : Swt1.Pnt(1).Y = xp(1).Y : Swt1.Pnt(1).Z = xp(1).Z
                    Swt1.Pnt(2).X = xp(2).X : Swt1.Pnt(2).Y = xp(2).Y : Swt1.Pnt(2).Z = xp(2).Z
                    Swt1.length = FhT
                    Swt1.hk = Houkou.xz_y
                    Swt1.LayerNo = lNo + k : Swt1.cR = -1 : Swt1.cG = -1 : Swt1.cB = -1 : Swt1.cA = -1
                    Plt.Item.Add(Swt1)

                Else
                    xp(0).X = ix(5) : xp(0).Y = PlaceP.Y + Ls(0) : xp(0).Z = iyb
                    xp(1).X = xp(0).X - dX1 : xp(1).Y = xp(0).Y : xp(1).Z = xp(0).Z
                    xp(2).X = xp(0).X - dX2 : xp(2).Y = xp(0).Y : xp(2).Z = iys
                    xp(3).X = xp(0).X : xp(3).Y = xp(0).Y : xp(3).Z = xp(2).Z

                    Dim Swt1 = New CSwept34
                    Swt1.nPnt = 4
                    Swt1.Pnt(0).X = xp(0).X : Swt1.Pnt(0).Y = xp(0).Y : Swt1.Pnt(0).Z = xp(0).Z
                    Swt1.Pnt(1).X = xp(1).X : Swt1.Pnt(1).Y = xp(1).Y : Swt1.Pnt(1).Z = xp(1).Z
                    Swt1.Pnt(2).X = xp(2).X : Swt1.Pnt(2).Y = xp(2).Y : Swt1.Pnt(2).Z = xp(2).Z
                    Swt1.Pnt(3).X = xp(3).X : Swt1.Pnt(3).Y = xp(3).Y : Swt1.Pnt(3).Z = xp(3).Z
                    Swt1.length = FhT
                    Swt1.hk = Houkou.xz_y
                    Swt1.LayerNo = lNo + k : Swt1.cR = -1 : Swt1.cG = -1 : Swt1.cB = -1 : Swt1.cA = -1
                    Plt.Item.Add(Swt1)
                End If
            End If

            ' The next band starts where this one ended, so the bands stack downward without gaps.
            iyb = iys
        Next


    End Sub
End Class
