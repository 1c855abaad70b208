''' <summary>
''' Builds a solid model of a multi-cell caisson from its dimension fields and adds the pieces to
''' the AsPltParts passed to Make3DModel. The pieces are a base slab, front and back walls, two side
''' walls, partition walls in both plan directions, triangular fillets along the inner corners, and
''' optional footings. Make3DModel first registers layers on Plt, then computes one cross-section
''' profile in the XZ plane whose front face slopes back over its top SfSH, and reuses those profile
''' points for every wall piece. Cells are laid out along Y by Ls with Kb-thick partitions and along
''' X by Bs with Kl-thick partitions, so nL, nB, Ls and Bs must agree before the call. Placement
''' comes from PlaceP, with the front face moved forward by Fb when FTp is below 5.
''' </summary>
Public Class SCaissonM
    Inherits TalbevelBlockInfo
    Public CaissonType As Integer
    ''' <summary>
    ''' X extent of the base slab and of every full-section wall profile; the outer back face sits
    ''' at xx + B.
    ''' </summary>
    Public B As Double '底版全幅
    ''' <summary>
    ''' Y extent of the base slab and of the footing blocks; the right side wall is swept from
    ''' PlaceP.Y + L - Sl.
    ''' </summary>
    Public L As Double '底版全長
    ''' <summary>
    ''' Top Z of the walls above PlaceP.Z; the outer front face is vertical only up to FrontH = H -
    ''' SfSH and reaches H through the slope.
    ''' </summary>
    Public H As Double '前壁高さ
    ''' <summary>
    ''' X thickness of the front wall at slab level; cell column 0 and the front-wall fillets begin
    ''' at xx + Sf.
    ''' </summary>
    Public Sf As Double '前壁底面位置(前壁地墜～前壁中心)
    ''' <summary>
    ''' X thickness of the back wall; 0.0001 or less skips the back wall entirely.
    ''' </summary>
    Public Sb As Double '後壁底面位置(後壁地墜～後壁中心)
    ''' <summary>
    ''' Y thickness of the right side wall; 0.0001 or less skips it.
    ''' </summary>
    Public Sl As Double '側壁底面位置(側壁地墜～側壁中心)
    ''' <summary>
    ''' Y thickness of the left side wall and also the Y offset of the first cell, so every per-cell
    ''' loop starts at PlaceP.Y + Sr.
    ''' </summary>
    Public Sr As Double '側壁地面位置(側壁地墜～底版外縁)
    ''' <summary>
    ''' X thickness of each partition between cell columns and the step added between Bs entries;
    ''' 0.0001 or less skips those partitions.
    ''' </summary>
    Public Kl As Double '隔壁幅
    ''' <summary>
    ''' Y thickness of each partition between cell rows; every loop over Ls adds it between
    ''' consecutive cells.
    ''' </summary>
    Public Kb As Double '隔壁区間長
    ''' <summary>
    ''' Z thickness of the base slab; every wall profile starts at PlaceP.Z + Bp, and 0.0001 or less
    ''' skips both the slab and the slab-edge fillets.
    ''' </summary>
    Public Bp As Double '底版厚(コンクリート)
    ''' <summary>
    ''' Leg length of the right-triangle fillets; the front-wall fillets are drawn whatever its
    ''' value, the others only above 0.0001.
    ''' </summary>
    Public Hn As Double 'ハンチ幅
    ''' <summary>
    ''' SfST, SfSH and SfSA shape the sloped top of the front wall; Make3DModel turns them into the
    ''' profile points, with SfSA read in degrees.
    ''' </summary>
    Public SfST As Double '前壁傾斜幅
    Public SfSH As Double '前壁傾斜高
    Public SfSA As Double '前壁傾斜角
    Public SfSK As Double '前壁先端勾配幅(分離型剛体)

    ''' <summary>
    ''' Cell counts across X and along Y; the loops run j over 0 to nB-1 and i over 0 to nL-1.
    ''' </summary>
    Public nB As Integer = 1 '底版幅方向隔室数
    Public nL As Integer = 1 '底版長さ方向隔室数
    ''' <summary>
    ''' Bs and Ls must hold at least nB and nL widths because the loops index them directly; Bs(0)
    ''' is read even when nB is 1.
    ''' </summary>
    Public Bs As New List(Of Double) '底版幅方向隔室幅員
    Public Ls As New List(Of Double) '底版長さ方向隔室幅員

    ''' <summary>
    ''' FTp 1 to 4 draw a front footing and 1, 2, 6 and 7 a back one; values below 5 also shift the
    ''' caisson forward by Fb. The default 5 draws no footing and no shift.
    ''' </summary>
    Public FTp As Integer = 5 'フーチング(0-6)
    ''' <summary>
    ''' Fb is the X width of each footing block and Fh its height; Fs is the height of the top
    ''' triangle and, for FTp 1, 3 and 6, also its base.
    ''' </summary>
    Public Fb As Double = 0.0  'フーチング幅
    Public Fh As Double = 0.0  'フーチング高さ
    Public Fs As Double = 0.0  'フーチング張出長<Fs

    ''' <summary>
    ''' Only CaissonType is set here; every dimension keeps its field default until the caller fills
    ''' it.
    ''' </summary>
    Public Sub New()
        CaissonType = 3
    End Sub

    '3Dモデル
    Public Overrides Sub Make3DModel(Plt As AsPltParts, psFlag As Integer)
        ' New layer numbers continue from the current Plt.Layer count, and each new layer records
        ' the current Plt.Block count as its block index.
        Dim iLayer As Integer = Plt.Layer.Count
        Dim iBlock As Integer = Plt.Block.Count

        Dim Layer As New List(Of Integer)
        ' psFlag 0 gives each part kind its own layer, numbered iLayer+1 to iLayer+11 and indexed
        ' 0 to 10 in Layer; with 4 existing layers the slab goes to layer 5 and the footings to
        ' 15.
        If psFlag = 0 Then
            For k = 1 To 11
                Layer.Add(iLayer + k)
            Next

            Plt.Layer.Add(New CLayer(Layer(0), "底版", iBlock, clR, clG, clB, clA)) '3Dモデル用レイヤーを追加
            Plt.Layer.Add(New CLayer(Layer(1), "前壁", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(2), "後壁", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(3), "側壁左", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(4), "側壁右", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(5), "隔壁法直方向", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(6), "隔壁法平方向", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(7), "鉛直ハンチ", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(8), "水平ハンチ", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(9), "隅角ハンチ", iBlock, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(Layer(10), "フーチング", iBlock, clR, clG, clB, clA))
        Else
            ' Any other psFlag fills all 11 entries with iLayer+1 and adds one layer named after
            ' the block, so every part lands on it while the code below can still index Layer(0)
            ' to Layer(10).
            For k = 1 To 11
                Layer.Add(iLayer + 1)
            Next
            Plt.Layer.Add(New CLayer(Layer(0), Name, iBlock, clR, clG, clB, clA)) '3Dモデル用レイヤーを追加
        End If

        'フーチング
        Dim xx As Double
        ' FTp below 5 puts the outer front face at PlaceP.X + Fb, leaving room for the front
        ' footing block drawn from PlaceP.X; FTp 0 shifts but draws no footing.
        If FTp < 5 Then
            xx = PlaceP.X + Fb
        Else
            xx = PlaceP.X
        End If

        ' SfSA must be non-zero, because its sine and tangent are divisors. SfSB is the sloped
        ' wall's horizontal thickness and SfSAL the drop below FrontH where its inner face meets
        ' the vertical face at xx + Sf. HnA and HnAL give the same for a fillet of leg Hn.
        ' Example: SfSA 45, SfST 1, Sf 0.5 gives SfSB 1.414 and SfSAL 0.914.
        Dim Rad1 As Double = SfSA * Math.PI / 180 'ラジアン変換
        Dim SfSB As Double = SfST / Math.Sin(Rad1)
        Dim SfSAL As Double = (SfSB - Sf) * Math.Tan(Rad1)
        Dim HnA As Double = Hn / Math.Sin(Rad1)
        Dim HnAL As Double = (HnA - Hn) * Math.Tan(Rad1)

        ' Horizontal run of the slope; with SfSH 2 and SfSA 45 it is 2, and FrontH is H - 2.
        Dim SfSHST As Double = SfSH / Math.Tan(Rad1)
        Dim FrontH As Double = H - SfSH


        '前壁-後壁-鉛直ハンチ
        Dim Pnt(20) As OpenTK.Vector3d
        ' Profile in the XZ plane, Y left at 0 because each piece copies X and Z and sets its own
        ' Y. 0 and 1 are the outer front face, 2 the slope top, 3 and 4 the outer back face, 5 and
        ' 6 the inner front face, and 7 the inner slope face at H. 8, 9 and 10 offset that face Hn
        ' into the cell for the fillet, and 11 and 12 are the inner back face.
        Pnt(0) = New OpenTK.Vector3d(xx, 0, PlaceP.Z + Bp)
        Pnt(1) = New OpenTK.Vector3d(xx, 0, PlaceP.Z + FrontH)
        Pnt(2) = New OpenTK.Vector3d(xx + SfSHST, 0, PlaceP.Z + H)
        Pnt(3) = New OpenTK.Vector3d(xx + B, 0, PlaceP.Z + H)
        Pnt(4) = New OpenTK.Vector3d(xx + B, 0, PlaceP.Z + Bp)
        Pnt(5) = New OpenTK.Vector3d(xx + Sf, 0, PlaceP.Z + Bp)
        Pnt(6) = New OpenTK.Vector3d(xx + Sf, 0, PlaceP.Z + FrontH - SfSAL)
        Pnt(7) = New OpenTK.Vector3d(xx + SfSHST + SfSB, 0, PlaceP.Z + H)
        Pnt(8) = New OpenTK.Vector3d(xx + SfSHST + SfSB + HnA, 0, PlaceP.Z + H)
        Pnt(9) = New OpenTK.Vector3d(xx + Sf + Hn, 0, PlaceP.Z + FrontH - SfSAL - HnAL)
        Pnt(10) = New OpenTK.Vector3d(xx + Sf + Hn, 0, PlaceP.Z + Bp)
        Pnt(11) = New OpenTK.Vector3d(xx + B - Sb, 0, PlaceP.Z + Bp)
        Pnt(12) = New OpenTK.Vector3d(xx + B - Sb, 0, PlaceP.Z + H)

        Dim ip As Integer


        '底版
        ip = Layer(0)
        ' XY rectangle B by L at PlaceP.Z, swept upward by Bp.
        If Bp > 0.0001 Then
            Dim Swp As New CSwept34()
            Swp.nPnt = 4
            Swp.Pnt(0).X = xx
            Swp.Pnt(0).Y = PlaceP.Y
            Swp.Pnt(0).Z = PlaceP.Z
            Swp.Pnt(1).X = Swp.Pnt(0).X + B
            Swp.Pnt(1).Y = Swp.Pnt(0).Y
            Swp.Pnt(1).Z = Swp.Pnt(0).Z
            Swp.Pnt(2).X = Swp.Pnt(1).X
            Swp.Pnt(2).Y = Swp.Pnt(1).Y + L
            Swp.Pnt(2).Z = Swp.Pnt(0).Z
            Swp.Pnt(3).X = Swp.Pnt(0).X
            Swp.Pnt(3).Y = Swp.Pnt(2).Y
            Swp.Pnt(3).Z = Swp.Pnt(0).Z
            Swp.length = Bp
            Swp.hk = Houkou.xy_z
            Swp.LayerNo = ip
            Swp.cR = -1
            Swp.cG = -1
            Swp.cB = -1
            Swp.cA = -1
            Plt.Item.Add(Swp)
        End If

        '前壁
        ip = Layer(1)
        ' xl1 is the Y start of the current cell: PlaceP.Y + Sr plus Ls(k) + Kb for each earlier
        ' cell. With Sr 0.5, Ls {4, 4} and Kb 0.3, cell 0 spans 0.5 to 4.5 and cell 1 spans 4.8 to
        ' 8.8. The wall ends meet the right side wall only when L equals Sr + sum of Ls +
        ' (nL-1)·Kb + Sl.
        Dim xl1 As Double = PlaceP.Y + Sr
        Dim i As Integer
        For i = 0 To nL - 1
            ' Lower, vertical part of the front wall: trapezoid 0-5-6-1, whose inner edge stops
            ' SfSAL below FrontH, swept along Y for the cell length only; the transverse
            ' partitions fill the Kb gaps.
            Dim Swp As New CSwept34()
            Swp.nPnt = 4
            Swp.Pnt(0).X = Pnt(0).X
            Swp.Pnt(0).Y = xl1
            Swp.Pnt(0).Z = Pnt(0).Z
            Swp.Pnt(1).X = Pnt(5).X
            Swp.Pnt(1).Y = xl1
            Swp.Pnt(1).Z = Pnt(5).Z
            Swp.Pnt(2).X = Pnt(6).X
            Swp.Pnt(2).Y = xl1
            Swp.Pnt(2).Z = Pnt(6).Z
            Swp.Pnt(3).X = Pnt(1).X
            Swp.Pnt(3).Y = xl1
            Swp.Pnt(3).Z = Pnt(1).Z

            Swp.length = Ls(i)
            Swp.hk = Houkou.xz_y
            Swp.LayerNo = ip
            Swp.cR = -1
            Swp.cG = -1
            Swp.cB = -1
            Swp.cA = -1
            Plt.Item.Add(Swp)

            ' Upper, sloped part: quad 1-6-7-2 shares the 1-6 edge with the lower piece.
            Dim Swp3 As New CSwept34()
            Swp3.nPnt = 4
            Swp3.Pnt(0).X = Pnt(1).X
            Swp3.Pnt(0).Y = xl1
            Swp3.Pnt(0).Z = Pnt(1).Z
            Swp3.Pnt(1).X = Pnt(6).X
            Swp3.Pnt(1).Y = xl1
            Swp3.Pnt(1).Z = Pnt(6).Z
            Swp3.Pnt(2).X = Pnt(7).X
            Swp3.Pnt(2).Y = xl1
            Swp3.Pnt(2).Z = Pnt(7).Z
            Swp3.Pnt(3).X = Pnt(2).X
            Swp3.Pnt(3).Y = xl1
            Swp3.Pnt(3).Z = Pnt(2).Z
            Swp3.length = Ls(i)
            Swp3.hk = Houkou.xz_y
            Swp3.LayerNo = ip
            Swp3.cR = -1
            Swp3.cG = -1
            Swp3.cB = -1
            Swp3.cA = -1
            Plt.Item.Add(Swp3)

            ' Skip the transverse partition so the next cell's piece starts after it.
            xl1 = xl1 + Ls(i) + Kb
        Next

        '後壁
        ip = Layer(2)
        ' Rectangle 11-4-3-12, Sb wide from slab top to H, drawn per cell like the front wall.
        If Sb > 0.0001 Then
            xl1 = PlaceP.Y + Sr
            For i = 0 To nL - 1
                Dim Swp2 As New CSwept34()
                Swp2.nPnt = 4
                Swp2.Pnt(0).X = Pnt(11).X
                Swp2.Pnt(0).Y = xl1
                Swp2.Pnt(0).Z = Pnt(11).Z
                Swp2.Pnt(1).X = Pnt(4).X
                Swp2.Pnt(1).Y = xl1
                Swp2.Pnt(1).Z = Pnt(4).Z
                Swp2.Pnt(2).X = Pnt(3).X
                Swp2.Pnt(2).Y = xl1
                Swp2.Pnt(2).Z = Pnt(3).Z
                Swp2.Pnt(3).X = Pnt(12).X
                Swp2.Pnt(3).Y = xl1
                Swp2.Pnt(3).Z = Pnt(12).Z
                Swp2.length = Ls(i)
                Swp2.hk = Houkou.xz_y
                Swp2.LayerNo = ip
                Swp2.cR = -1
                Swp2.cG = -1
                Swp2.cB = -1
                Swp2.cA = -1
                Plt.Item.Add(Swp2)
                xl1 = xl1 + Ls(i) + Kb
            Next
        End If


        '側壁
        '左
        ip = Layer(3)
        ' Left side wall: the full section above the slab, pentagon 0-4-3-2-1, is split into quad
        ' 0-4-2-1 and triangle 2-4-3, each swept Sr along Y from PlaceP.Y.
        If Sr > 0.0001 Then
            Dim xs As Double = PlaceP.Y

            Dim Swp5 As New CSwept34()
            Swp5.nPnt = 4
            Swp5.Pnt(0).X = Pnt(0).X
            Swp5.Pnt(0).Y = xs
            Swp5.Pnt(0).Z = Pnt(0).Z
            Swp5.Pnt(1).X = Pnt(4).X
            Swp5.Pnt(1).Y = xs
            Swp5.Pnt(1).Z = Pnt(4).Z
            Swp5.Pnt(2).X = Pnt(2).X
            Swp5.Pnt(2).Y = xs
            Swp5.Pnt(2).Z = Pnt(2).Z
            Swp5.Pnt(3).X = Pnt(1).X
            Swp5.Pnt(3).Y = xs
            Swp5.Pnt(3).Z = Pnt(1).Z

            Swp5.length = Sr
            Swp5.hk = Houkou.xz_y
            Swp5.LayerNo = ip
            Swp5.cR = -1
            Swp5.cG = -1
            Swp5.cB = -1
            Swp5.cA = -1
            Plt.Item.Add(Swp5)

            Dim Swp6 As New CSwept34()
            Swp6.nPnt = 3
            Swp6.Pnt(0).X = Pnt(2).X
            Swp6.Pnt(0).Y = xs
            Swp6.Pnt(0).Z = Pnt(2).Z
            Swp6.Pnt(1).X = Pnt(4).X
            Swp6.Pnt(1).Y = xs
            Swp6.Pnt(1).Z = Pnt(4).Z
            Swp6.Pnt(2).X = Pnt(3).X
            Swp6.Pnt(2).Y = xs
            Swp6.Pnt(2).Z = Pnt(3).Z
            Swp6.length = Sr
            Swp6.hk = Houkou.xz_y
            Swp6.LayerNo = ip
            Swp6.cR = -1
            Swp6.cG = -1
            Swp6.cB = -1
            Swp6.cA = -1
            Plt.Item.Add(Swp6)
        End If

        '右
        ip = Layer(4)
        If Sl > 0.0001 Then
            ' The right wall's outer face lands on PlaceP.Y + L because it is swept Sl from here.
            Dim xs As Double = PlaceP.Y + L - Sl

            Dim Swp7 As New CSwept34()
            Swp7.nPnt = 4
            Swp7.Pnt(0).X = Pnt(0).X
            Swp7.Pnt(0).Y = xs
            Swp7.Pnt(0).Z = Pnt(0).Z
            Swp7.Pnt(1).X = Pnt(4).X
            Swp7.Pnt(1).Y = xs
            Swp7.Pnt(1).Z = Pnt(4).Z
            Swp7.Pnt(2).X = Pnt(2).X
            Swp7.Pnt(2).Y = xs
            Swp7.Pnt(2).Z = Pnt(2).Z
            Swp7.Pnt(3).X = Pnt(1).X
            Swp7.Pnt(3).Y = xs
            Swp7.Pnt(3).Z = Pnt(1).Z
            Swp7.length = Sl
            Swp7.hk = Houkou.xz_y
            Swp7.LayerNo = ip
            Swp7.cR = -1
            Swp7.cG = -1
            Swp7.cB = -1
            Swp7.cA = -1
            Plt.Item.Add(Swp7)

            Dim Swp8 As New CSwept34()
            Swp8.nPnt = 3
            Swp8.Pnt(0).X = Pnt(2).X
            Swp8.Pnt(0).Y = xs
            Swp8.Pnt(0).Z = Pnt(2).Z
            Swp8.Pnt(1).X = Pnt(4).X
            Swp8.Pnt(1).Y = xs
            Swp8.Pnt(1).Z = Pnt(4).Z
            Swp8.Pnt(2).X = Pnt(3).X
            Swp8.Pnt(2).Y = xs
            Swp8.Pnt(2).Z = Pnt(3).Z
            Swp8.length = Sl
            Swp8.hk = Houkou.xz_y
            Swp8.LayerNo = ip
            Swp8.cR = -1
            Swp8.cG = -1
            Swp8.cB = -1
            Swp8.cA = -1
            Plt.Item.Add(Swp8)
        End If

        '法直方向隔壁
        ip = Layer(5)
        ' The same split pentagon is swept Kb between each pair of adjacent cells, nL-1 times,
        ' starting where cell 0 ends. Ls(0) is read here even when nL is 1.
        If Kb > 0.0001 Then
            xl1 = PlaceP.Y + Sr + Ls(0)
            For i = 1 To nL - 1
                Dim Swp7 As New CSwept34()
                Swp7.nPnt = 4
                Swp7.Pnt(0).X = Pnt(0).X
                Swp7.Pnt(0).Y = xl1
                Swp7.Pnt(0).Z = Pnt(0).Z
                Swp7.Pnt(1).X = Pnt(4).X
                Swp7.Pnt(1).Y = xl1
                Swp7.Pnt(1).Z = Pnt(4).Z
                Swp7.Pnt(2).X = Pnt(2).X
                Swp7.Pnt(2).Y = xl1
                Swp7.Pnt(2).Z = Pnt(2).Z
                Swp7.Pnt(3).X = Pnt(1).X
                Swp7.Pnt(3).Y = xl1
                Swp7.Pnt(3).Z = Pnt(1).Z

                Swp7.length = Kb
                Swp7.hk = Houkou.xz_y
                Swp7.LayerNo = ip
                Swp7.cR = -1
                Swp7.cG = -1
                Swp7.cB = -1
                Swp7.cA = -1
                Plt.Item.Add(Swp7)

                Dim Swp8 As New CSwept34()
                Swp8.nPnt = 3
                Swp8.Pnt(0).X = Pnt(2).X
                Swp8.Pnt(0).Y = xl1
                Swp8.Pnt(0).Z = Pnt(2).Z
                Swp8.Pnt(1).X = Pnt(4).X
                Swp8.Pnt(1).Y = xl1
                Swp8.Pnt(1).Z = Pnt(4).Z
                Swp8.Pnt(2).X = Pnt(3).X
                Swp8.Pnt(2).Y = xl1
                Swp8.Pnt(2).Z = Pnt(3).Z
                Swp8.length = Kb
                Swp8.hk = Houkou.xz_y
                Swp8.LayerNo = ip
                Swp8.cR = -1
                Swp8.cG = -1
                Swp8.cB = -1
                Swp8.cA = -1
                Plt.Item.Add(Swp8)

                ' Advance past the next cell and this partition to reach the following partition.
                xl1 = xl1 + Ls(i) + Kb

            Next
        End If

        '平行方向隔壁
        ip = Layer(6)
        ' xb1 starts at the back of column 0, at xx + Sf + Bs(0), and steps by Bs(j) + Kl, giving
        ' nB-1 column partitions. Each is cut per cell row so the full-width transverse partitions
        ' pass between the pieces.
        If Kl > 0.0001 Then
            Dim xb1 As Double = xx + Sf + Bs(0)
            For j = 1 To nB - 1
                xl1 = PlaceP.Y + Sr
                For i = 0 To nL - 1

                    Dim Swp9 As New CSwept34()
                    Swp9.nPnt = 4
                    Swp9.Pnt(0).X = xb1
                    Swp9.Pnt(0).Y = xl1
                    Swp9.Pnt(0).Z = Pnt(0).Z
                    Swp9.Pnt(1).X = xb1 + Kl
                    Swp9.Pnt(1).Y = xl1
                    Swp9.Pnt(1).Z = Pnt(0).Z
                    Swp9.Pnt(2).X = Swp9.Pnt(1).X
                    Swp9.Pnt(2).Y = xl1
                    ' The first column partition stops at FrontH = H - SfSH; the others reach H.
                    If j = 1 Then
                        Swp9.Pnt(2).Z = PlaceP.Z + H - SfSH
                    Else
                        Swp9.Pnt(2).Z = PlaceP.Z + H
                    End If
                    Swp9.Pnt(3).X = Swp9.Pnt(0).X
                    Swp9.Pnt(3).Y = xl1
                    Swp9.Pnt(3).Z = Swp9.Pnt(2).Z
                    Swp9.length = Ls(i)
                    Swp9.hk = Houkou.xz_y
                    Swp9.LayerNo = ip
                    Swp9.cR = -1
                    Swp9.cG = -1
                    Swp9.cB = -1
                    Swp9.cA = -1
                    Plt.Item.Add(Swp9)
                    xl1 = xl1 + Ls(i) + Kb
                Next
                xb1 = xb1 + Bs(j) + Kl
            Next
        End If

        '鉛直ハンチ
        ip = Layer(7)
        ' Fillets in column 0 of every cell, drawn for any Hn. tki and tki2 sit at the near Y end
        ' of the cell and tki3 and tki4 at the far end. Each has a leg Hn along Y and one reaching
        ' into the cell from the inner front face.
        xl1 = PlaceP.Y + Sr
        For i = 0 To nL - 1

            ' Points 0 to 2 are a triangle at slab level (5, 5 shifted Hn in Y, 10) and points 3
            ' to 5 the matching triangle at 6 and 9, so this piece covers the vertical inner face.
            Dim tki = New CPrism34
            tki.Pnt(0).X = Pnt(5).X
            tki.Pnt(0).Y = xl1
            tki.Pnt(0).Z = Pnt(5).Z

            tki.Pnt(1).X = Pnt(5).X
            tki.Pnt(1).Y = xl1 + Hn
            tki.Pnt(1).Z = Pnt(5).Z

            tki.Pnt(2).X = Pnt(10).X
            tki.Pnt(2).Y = xl1
            tki.Pnt(2).Z = Pnt(5).Z

            tki.Pnt(3).X = Pnt(6).X
            tki.Pnt(3).Y = xl1
            tki.Pnt(3).Z = Pnt(6).Z

            tki.Pnt(4).X = Pnt(6).X
            tki.Pnt(4).Y = xl1 + Hn
            tki.Pnt(4).Z = Pnt(6).Z

            tki.Pnt(5).X = Pnt(9).X
            tki.Pnt(5).Y = xl1
            tki.Pnt(5).Z = Pnt(9).Z

            tki.nPnt = 6

            tki.mPnt = 3

            tki.LayerNo = ip
            tki.cR = -1
            tki.cG = -1
            tki.cB = -1
            tki.cA = -1
            Plt.Item.Add(tki)

            ' Continues from the 6/9 triangle to the 7/8 triangle at H, following the sloped inner
            ' face.
            Dim tki2 = New CPrism34
            tki2.Pnt(0).X = Pnt(6).X
            tki2.Pnt(0).Y = xl1
            tki2.Pnt(0).Z = Pnt(6).Z

            tki2.Pnt(1).X = Pnt(6).X
            tki2.Pnt(1).Y = xl1 + Hn
            tki2.Pnt(1).Z = Pnt(6).Z

            tki2.Pnt(2).X = Pnt(9).X
            tki2.Pnt(2).Y = xl1
            tki2.Pnt(2).Z = Pnt(9).Z

            tki2.Pnt(3).X = Pnt(7).X
            tki2.Pnt(3).Y = xl1
            tki2.Pnt(3).Z = Pnt(7).Z

            tki2.Pnt(4).X = Pnt(7).X
            tki2.Pnt(4).Y = xl1 + Hn
            tki2.Pnt(4).Z = Pnt(7).Z

            tki2.Pnt(5).X = Pnt(8).X
            tki2.Pnt(5).Y = xl1
            tki2.Pnt(5).Z = Pnt(8).Z

            tki2.nPnt = 6

            tki2.mPnt = 3

            tki2.LayerNo = ip
            tki2.cR = -1
            tki2.cG = -1
            tki2.cB = -1
            tki2.cA = -1
            Plt.Item.Add(tki2)

            ' Far-end copies, with the Y leg pointing back by Hn from xl1 + Ls(i).
            Dim tki3 = New CPrism34
            tki3.Pnt(0).X = Pnt(5).X
            tki3.Pnt(0).Y = xl1 + Ls(i)
            tki3.Pnt(0).Z = Pnt(5).Z

            tki3.Pnt(1).X = Pnt(10).X
            tki3.Pnt(1).Y = xl1 + Ls(i)
            tki3.Pnt(1).Z = Pnt(10).Z

            tki3.Pnt(2).X = Pnt(5).X
            tki3.Pnt(2).Y = xl1 + Ls(i) - Hn
            tki3.Pnt(2).Z = Pnt(5).Z

            tki3.Pnt(3).X = Pnt(6).X
            tki3.Pnt(3).Y = xl1 + Ls(i)
            tki3.Pnt(3).Z = Pnt(6).Z

            tki3.Pnt(4).X = Pnt(9).X
            tki3.Pnt(4).Y = xl1 + Ls(i)
            tki3.Pnt(4).Z = Pnt(9).Z

            tki3.Pnt(5).X = Pnt(6).X
            tki3.Pnt(5).Y = xl1 + Ls(i) - Hn
            tki3.Pnt(5).Z = Pnt(6).Z

            tki3.nPnt = 6

            tki3.mPnt = 3

            tki3.LayerNo = ip
            tki3.cR = -1
            tki3.cG = -1
            tki3.cB = -1
            tki3.cA = -1
            Plt.Item.Add(tki3)


            Dim tki4 = New CPrism34
            tki4.Pnt(0).X = Pnt(6).X
            tki4.Pnt(0).Y = xl1 + Ls(i)
            tki4.Pnt(0).Z = Pnt(6).Z

            tki4.Pnt(1).X = Pnt(9).X
            tki4.Pnt(1).Y = xl1 + Ls(i)
            tki4.Pnt(1).Z = Pnt(9).Z

            tki4.Pnt(2).X = Pnt(6).X
            tki4.Pnt(2).Y = xl1 + Ls(i) - Hn
            tki4.Pnt(2).Z = Pnt(6).Z

            tki4.Pnt(3).X = Pnt(7).X
            tki4.Pnt(3).Y = xl1 + Ls(i)
            tki4.Pnt(3).Z = Pnt(7).Z

            tki4.Pnt(4).X = Pnt(8).X
            tki4.Pnt(4).Y = xl1 + Ls(i)
            tki4.Pnt(4).Z = Pnt(8).Z

            tki4.Pnt(5).X = Pnt(7).X
            tki4.Pnt(5).Y = xl1 + Ls(i) - Hn
            tki4.Pnt(5).Z = Pnt(7).Z

            tki4.nPnt = 6

            tki4.mPnt = 3

            tki4.LayerNo = ip
            tki4.cR = -1
            tki4.cG = -1
            tki4.cB = -1
            tki4.cA = -1
            Plt.Item.Add(tki4)


            ' Vertical fillets on the cell side of the first column partition, at X = xx + Sf +
            ' Bs(0). They rise H - Bp - SfSH from the slab to match that partition's reduced
            ' height; Swp9 is at the near Y end and Swpa at the far one.
            Dim Swp9 As New CSwept34()
            Swp9.nPnt = 3
            Swp9.Pnt(0).X = Pnt(5).X + Bs(0)
            Swp9.Pnt(0).Y = xl1
            Swp9.Pnt(0).Z = PlaceP.Z + Bp
            Swp9.Pnt(1).X = Swp9.Pnt(0).X
            Swp9.Pnt(1).Y = Swp9.Pnt(0).Y + Hn
            Swp9.Pnt(1).Z = Swp9.Pnt(0).Z
            Swp9.Pnt(2).X = Swp9.Pnt(0).X - Hn
            Swp9.Pnt(2).Y = Swp9.Pnt(0).Y
            Swp9.Pnt(2).Z = Swp9.Pnt(0).Z
            Swp9.length = H - Bp - SfSH
            Swp9.hk = Houkou.xy_z
            Swp9.LayerNo = ip
            Swp9.cR = -1
            Swp9.cG = -1
            Swp9.cB = -1
            Swp9.cA = -1
            Plt.Item.Add(Swp9)

            Dim Swpa As New CSwept34()
            Swpa.nPnt = 3
            Swpa.Pnt(0).X = Pnt(5).X + Bs(0)
            Swpa.Pnt(0).Y = xl1 + Ls(i)
            Swpa.Pnt(0).Z = PlaceP.Z + Bp
            Swpa.Pnt(1).X = Swpa.Pnt(0).X - Hn
            Swpa.Pnt(1).Y = Swpa.Pnt(0).Y
            Swpa.Pnt(1).Z = Swpa.Pnt(0).Z
            Swpa.Pnt(2).X = Swpa.Pnt(0).X
            Swpa.Pnt(2).Y = Swpa.Pnt(0).Y - Hn
            Swpa.Pnt(2).Z = Swpa.Pnt(0).Z
            Swpa.length = H - Bp - SfSH
            Swpa.hk = Houkou.xy_z
            Swpa.LayerNo = ip
            Swpa.cR = -1
            Swpa.cG = -1
            Swpa.cB = -1
            Swpa.cA = -1
            Plt.Item.Add(Swpa)
            ' Step over the cell and the following Kb partition.
            xl1 = xl1 + Ls(i) + Kb

        Next


        '水平ハンチ
        If Hn > 0.0001 Then
            ' Vertical fillets in all four corners of each cell in columns 1 to nB-1, with xb1
            ' starting at the back face of the first column partition. ip still holds Layer(7), so
            ' these land on the same layer as the front-wall fillets.
            Dim fwidx As Double = H - Bp  '垂直ハンチがある個所の長さは川表傾斜の高さだけ短くする
            Dim xb1 As Double = xx + Sf + Bs(0) + Kl
            For j = 1 To nB - 1
                xl1 = PlaceP.Y + Sr
                For i = 0 To nL - 1

                    ' Near-end fillet against the column's front partition; for j = 1 that
                    ' partition stops at FrontH, so this fillet and Swpe are cut by SfSH.
                    Dim Swp11 As New CSwept34()
                    Swp11.nPnt = 3
                    Swp11.Pnt(0).X = xb1
                    Swp11.Pnt(0).Y = xl1
                    Swp11.Pnt(0).Z = PlaceP.Z + Bp
                    Swp11.Pnt(1).X = Swp11.Pnt(0).X + Hn
                    Swp11.Pnt(1).Y = Swp11.Pnt(0).Y
                    Swp11.Pnt(1).Z = Swp11.Pnt(0).Z
                    Swp11.Pnt(2).X = Swp11.Pnt(0).X
                    Swp11.Pnt(2).Y = Swp11.Pnt(0).Y + Hn
                    Swp11.Pnt(2).Z = Swp11.Pnt(0).Z

                    If j = 1 Then
                        Swp11.length = fwidx - SfSH
                    Else
                        Swp11.length = fwidx
                    End If
                    Swp11.hk = Houkou.xy_z
                    Swp11.LayerNo = ip
                    Swp11.cR = -1
                    Swp11.cG = -1
                    Swp11.cB = -1
                    Swp11.cA = -1
                    Plt.Item.Add(Swp11)

                    ' Swpc and Swpd sit against the column's back side at xb1 + Bs(j) and always
                    ' run the full H - Bp.
                    Dim Swpc As New CSwept34()
                    Swpc.nPnt = 3
                    Swpc.Pnt(0).X = xb1 + Bs(j)
                    Swpc.Pnt(0).Y = xl1
                    Swpc.Pnt(0).Z = PlaceP.Z + Bp
                    Swpc.Pnt(1).X = Swpc.Pnt(0).X
                    Swpc.Pnt(1).Y = Swpc.Pnt(0).Y + Hn
                    Swpc.Pnt(1).Z = Swpc.Pnt(0).Z
                    Swpc.Pnt(2).X = Swpc.Pnt(0).X - Hn
                    Swpc.Pnt(2).Y = Swpc.Pnt(0).Y
                    Swpc.Pnt(2).Z = Swpc.Pnt(0).Z
                    Swpc.length = fwidx
                    Swpc.hk = Houkou.xy_z
                    Swpc.LayerNo = ip
                    Swpc.cR = -1
                    Swpc.cG = -1
                    Swpc.cB = -1
                    Swpc.cA = -1
                    Plt.Item.Add(Swpc)


                    Dim Swpd As New CSwept34()
                    Swpd.nPnt = 3
                    Swpd.Pnt(0).X = xb1 + Bs(j)
                    Swpd.Pnt(0).Y = xl1 + Ls(i)
                    Swpd.Pnt(0).Z = PlaceP.Z + Bp
                    Swpd.Pnt(1).X = Swpd.Pnt(0).X - Hn
                    Swpd.Pnt(1).Y = Swpd.Pnt(0).Y
                    Swpd.Pnt(1).Z = Swpd.Pnt(0).Z
                    Swpd.Pnt(2).X = Swpd.Pnt(0).X
                    Swpd.Pnt(2).Y = Swpd.Pnt(0).Y - Hn
                    Swpd.Pnt(2).Z = Swpd.Pnt(0).Z
                    Swpd.length = fwidx
                    Swpd.hk = Houkou.xy_z
                    Swpd.LayerNo = ip
                    Swpd.cR = -1
                    Swpd.cG = -1
                    Swpd.cB = -1
                    Swpd.cA = -1
                    Plt.Item.Add(Swpd)


                    Dim Swpe As New CSwept34()
                    Swpe.nPnt = 3
                    Swpe.Pnt(0).X = xb1
                    Swpe.Pnt(0).Y = xl1 + Ls(i)
                    Swpe.Pnt(0).Z = PlaceP.Z + Bp
                    Swpe.Pnt(1).X = Swpe.Pnt(0).X
                    Swpe.Pnt(1).Y = Swpe.Pnt(0).Y - Hn
                    Swpe.Pnt(1).Z = Swpe.Pnt(0).Z
                    Swpe.Pnt(2).X = Swpe.Pnt(0).X + Hn
                    Swpe.Pnt(2).Y = Swpe.Pnt(0).Y
                    Swpe.Pnt(2).Z = Swpe.Pnt(0).Z
                    If j = 1 Then
                        Swpe.length = fwidx - SfSH
                    Else
                        Swpe.length = fwidx
                    End If
                    Swpe.hk = Houkou.xy_z
                    Swpe.LayerNo = ip
                    Swpe.cR = -1
                    Swpe.cG = -1
                    Swpe.cB = -1
                    Swpe.cA = -1
                    Plt.Item.Add(Swpe)

                    xl1 = xl1 + Ls(i) + Kb

                Next
                ' Move xb1 to the front face of the next column, past its width and one partition.
                xb1 = xb1 + Bs(j) + Kl
            Next
        End If

        '隅角ハンチ
        If Hn > 0.0001 And Bp > 0.0001 Then
            ' Slab-edge fillets along each cell's four walls, plus corner pyramids, for every
            ' column 0 to nB-1 and row. Each edge fillet is shortened by Hn at both ends, and a
            ' CPyramid4 fills the Hn cube left at each floor corner. Bs(j) 4 with Hn 0.3 gives a
            ' fillet from xb1 + 0.3 to xb1 + 3.7, length 3.4.
            Dim xb1 As Double = xx + Sf
            For j = 0 To nB - 1
                xl1 = PlaceP.Y + Sr
                For i = 0 To nL - 1
                    ' Reset each pass because the corner pyramids below switch ip to Layer(9).
                    ip = Layer(8)

                    ' Triangle in the YZ plane against the cell's near Y wall, swept in +X from
                    ' xb1 + Hn.
                    Dim Swpf As New CSwept34()
                    Swpf.nPnt = 3
                    Swpf.Pnt(0).X = xb1 + Hn
                    Swpf.Pnt(0).Y = xl1
                    Swpf.Pnt(0).Z = PlaceP.Z + Bp
                    Swpf.Pnt(1).X = Swpf.Pnt(0).X
                    Swpf.Pnt(1).Y = Swpf.Pnt(0).Y
                    Swpf.Pnt(1).Z = Swpf.Pnt(0).Z + Hn
                    Swpf.Pnt(2).X = Swpf.Pnt(0).X
                    Swpf.Pnt(2).Y = Swpf.Pnt(0).Y + Hn
                    Swpf.Pnt(2).Z = Swpf.Pnt(0).Z
                    Swpf.length = Bs(j) - Hn * 2
                    Swpf.hk = Houkou.yz_x
                    Swpf.LayerNo = ip
                    Swpf.cR = -1
                    Swpf.cG = -1
                    Swpf.cB = -1
                    Swpf.cA = -1
                    Plt.Item.Add(Swpf)

                    ' Triangle in the XZ plane against the cell's far X wall, swept along Y from
                    ' xl1 + Hn.
                    Dim Swp10 As New CSwept34()
                    Swp10.nPnt = 3
                    Swp10.Pnt(0).X = xb1 + Bs(j)
                    Swp10.Pnt(0).Y = xl1 + Hn
                    Swp10.Pnt(0).Z = PlaceP.Z + Bp
                    Swp10.Pnt(1).X = Swp10.Pnt(0).X
                    Swp10.Pnt(1).Y = Swp10.Pnt(0).Y
                    Swp10.Pnt(1).Z = Swp10.Pnt(0).Z + Hn
                    Swp10.Pnt(2).X = Swp10.Pnt(0).X - Hn
                    Swp10.Pnt(2).Y = Swp10.Pnt(0).Y
                    Swp10.Pnt(2).Z = Swp10.Pnt(0).Z
                    Swp10.length = Ls(i) - Hn * 2
                    Swp10.hk = Houkou.xz_y
                    Swp10.LayerNo = ip
                    Swp10.cR = -1
                    Swp10.cG = -1
                    Swp10.cB = -1
                    Swp10.cA = -1
                    Plt.Item.Add(Swp10)

                    ' Swp12 and Swp13 start at the far end of their edge with negated lengths,
                    ' mirroring Swpf and Swp10 on the far Y wall and the near X wall.
                    Dim Swp12 As New CSwept34()
                    Swp12.nPnt = 3
                    Swp12.Pnt(0).X = xb1 + Bs(j) - Hn
                    Swp12.Pnt(0).Y = xl1 + Ls(i)
                    Swp12.Pnt(0).Z = PlaceP.Z + Bp
                    Swp12.Pnt(1).X = Swp12.Pnt(0).X
                    Swp12.Pnt(1).Y = Swp12.Pnt(0).Y - Hn
                    Swp12.Pnt(1).Z = Swp12.Pnt(0).Z
                    Swp12.Pnt(2).X = Swp12.Pnt(0).X
                    Swp12.Pnt(2).Y = Swp12.Pnt(0).Y
                    Swp12.Pnt(2).Z = Swp12.Pnt(0).Z + Hn
                    Swp12.length = -(Bs(j) - Hn * 2)
                    Swp12.hk = Houkou.yz_x
                    Swp12.LayerNo = ip
                    Swp12.cR = -1
                    Swp12.cG = -1
                    Swp12.cB = -1
                    Swp12.cA = -1
                    Plt.Item.Add(Swp12)

                    Dim Swp13 As New CSwept34()
                    Swp13.nPnt = 3
                    Swp13.Pnt(0).X = xb1
                    Swp13.Pnt(0).Y = xl1 + Ls(i) - Hn
                    Swp13.Pnt(0).Z = PlaceP.Z + Bp
                    Swp13.Pnt(1).X = Swp13.Pnt(0).X + Hn
                    Swp13.Pnt(1).Y = Swp13.Pnt(0).Y
                    Swp13.Pnt(1).Z = Swp13.Pnt(0).Z
                    Swp13.Pnt(2).X = Swp13.Pnt(0).X
                    Swp13.Pnt(2).Y = Swp13.Pnt(0).Y
                    Swp13.Pnt(2).Z = Swp13.Pnt(0).Z + Hn
                    Swp13.length = -(Ls(i) - Hn * 2)
                    Swp13.hk = Houkou.xz_y
                    Swp13.LayerNo = ip
                    Swp13.cR = -1
                    Swp13.cG = -1
                    Swp13.cB = -1
                    Swp13.cA = -1
                    Plt.Item.Add(Swp13)


                    'コーナー
                    ip = Layer(9)
                    Dim P1 = New CPyramid4
                    P1.Pnt(0).X = xb1
                    P1.Pnt(0).Y = xl1 + Hn
                    P1.Pnt(0).Z = PlaceP.Z + Bp + Hn

                    P1.Pnt(1).X = P1.Pnt(0).X
                    P1.Pnt(1).Y = P1.Pnt(0).Y
                    P1.Pnt(1).Z = P1.Pnt(0).Z - Hn

                    P1.Pnt(2).X = P1.Pnt(0).X + Hn
                    P1.Pnt(2).Y = P1.Pnt(0).Y - Hn
                    P1.Pnt(2).Z = P1.Pnt(1).Z

                    P1.Pnt(3).X = P1.Pnt(2).X
                    P1.Pnt(3).Y = P1.Pnt(2).Y
                    P1.Pnt(3).Z = P1.Pnt(0).Z

                    P1.Pnt(4).X = P1.Pnt(2).X
                    P1.Pnt(4).Y = P1.Pnt(0).Y
                    P1.Pnt(4).Z = P1.Pnt(1).Z

                    P1.LayerNo = ip
                    P1.cR = -1
                    P1.cG = -1
                    P1.cB = -1
                    P1.cA = -1
                    Plt.Item.Add(P1)

                    Dim P2 = New CPyramid4
                    P2.Pnt(0).X = xb1 + Bs(j) - Hn
                    P2.Pnt(0).Y = xl1
                    P2.Pnt(0).Z = PlaceP.Z + Bp + Hn

                    P2.Pnt(1).X = P2.Pnt(0).X
                    P2.Pnt(1).Y = P2.Pnt(0).Y
                    P2.Pnt(1).Z = P2.Pnt(0).Z - Hn

                    P2.Pnt(2).X = P2.Pnt(0).X + Hn
                    P2.Pnt(2).Y = P2.Pnt(0).Y + Hn
                    P2.Pnt(2).Z = P2.Pnt(1).Z

                    P2.Pnt(3).X = P2.Pnt(2).X
                    P2.Pnt(3).Y = P2.Pnt(2).Y
                    P2.Pnt(3).Z = P2.Pnt(0).Z

                    P2.Pnt(4).X = P2.Pnt(0).X
                    P2.Pnt(4).Y = P2.Pnt(2).Y
                    P2.Pnt(4).Z = P2.Pnt(1).Z

                    P2.LayerNo = ip
                    P2.cR = -1
                    P2.cG = -1
                    P2.cB = -1
                    P2.cA = -1
                    Plt.Item.Add(P2)


                    Dim P3 = New CPyramid4
                    P3.Pnt(0).X = xb1 + Bs(j)
                    P3.Pnt(0).Y = xl1 + Ls(i) - Hn
                    P3.Pnt(0).Z = PlaceP.Z + Bp + Hn

                    P3.Pnt(1).X = P3.Pnt(0).X
                    P3.Pnt(1).Y = P3.Pnt(0).Y
                    P3.Pnt(1).Z = P3.Pnt(0).Z - Hn

                    P3.Pnt(2).X = P3.Pnt(0).X - Hn
                    P3.Pnt(2).Y = P3.Pnt(0).Y + Hn
                    P3.Pnt(2).Z = P3.Pnt(1).Z

                    P3.Pnt(3).X = P3.Pnt(2).X
                    P3.Pnt(3).Y = P3.Pnt(2).Y
                    P3.Pnt(3).Z = P3.Pnt(0).Z

                    P3.Pnt(4).X = P3.Pnt(2).X
                    P3.Pnt(4).Y = P3.Pnt(1).Y
                    P3.Pnt(4).Z = P3.Pnt(1).Z

                    P3.LayerNo = ip
                    P3.cR = -1
                    P3.cG = -1
                    P3.cB = -1
                    P3.cA = -1
                    Plt.Item.Add(P3)


                    Dim P4 = New CPyramid4
                    P4.Pnt(0).X = xb1 + Hn
                    P4.Pnt(0).Y = xl1 + Ls(i)
                    P4.Pnt(0).Z = PlaceP.Z + Bp + Hn

                    P4.Pnt(1).X = P4.Pnt(0).X
                    P4.Pnt(1).Y = P4.Pnt(0).Y
                    P4.Pnt(1).Z = P4.Pnt(0).Z - Hn

                    P4.Pnt(2).X = P4.Pnt(0).X - Hn
                    P4.Pnt(2).Y = P4.Pnt(0).Y - Hn
                    P4.Pnt(2).Z = P4.Pnt(1).Z

                    P4.Pnt(3).X = P4.Pnt(2).X
                    P4.Pnt(3).Y = P4.Pnt(2).Y
                    P4.Pnt(3).Z = P4.Pnt(0).Z

                    P4.Pnt(4).X = P4.Pnt(0).X
                    P4.Pnt(4).Y = P4.Pnt(2).Y
                    P4.Pnt(4).Z = P4.Pnt(1).Z

                    P4.LayerNo = ip
                    P4.cR = -1
                    P4.cG = -1
                    P4.cB = -1
                    P4.cA = -1
                    Plt.Item.Add(P4)

                    ' Same row stepping as the other loops, so every piece of a cell shares its Y
                    ' range.
                    xl1 = xl1 + Ls(i) + Kb
                Next
                xb1 = xb1 + Bs(j) + Kl
            Next
        End If

        'フーチング
        ip = Layer(10)
        ' Front footing for FTp 1 to 4: an Fb by Fh block from PlaceP.X, which ends at the shifted
        ' front face xx, swept L along Y.
        If FTp = 1 Or FTp = 3 Or FTp = 2 Or FTp = 4 Then
            Dim Swp11 As New CSwept34()
            Swp11.nPnt = 4
            Swp11.Pnt(0).X = PlaceP.X
            Swp11.Pnt(0).Y = PlaceP.Y
            Swp11.Pnt(0).Z = PlaceP.Z
            Swp11.Pnt(1).X = Swp11.Pnt(0).X + Fb
            Swp11.Pnt(1).Y = Swp11.Pnt(0).Y
            Swp11.Pnt(1).Z = Swp11.Pnt(0).Z
            Swp11.Pnt(2).X = Swp11.Pnt(1).X
            Swp11.Pnt(2).Y = Swp11.Pnt(0).Y
            Swp11.Pnt(2).Z = Swp11.Pnt(0).Z + Fh
            Swp11.Pnt(3).X = Swp11.Pnt(0).X
            Swp11.Pnt(3).Y = Swp11.Pnt(0).Y
            Swp11.Pnt(3).Z = Swp11.Pnt(2).Z
            Swp11.length = L
            Swp11.hk = Houkou.xz_y
            Swp11.LayerNo = ip
            Swp11.cR = -1
            Swp11.cG = -1
            Swp11.cB = -1
            Swp11.cA = -1
            Plt.Item.Add(Swp11)

            Dim Swp12 As New CSwept34()
            Swp12.nPnt = 3

            ' FTp 1 and 3 add an Fs by Fs right triangle against the caisson face; 2 and 4 use a
            ' triangle spanning Fb that rises Fs at the face. With Fb 2, Fs 0.5 and Fh 1, type 1
            ' has corners at X 1.5, 2, 2 and Z 1, 1, 1.5 from PlaceP.
            If FTp = 1 Or FTp = 3 Then
                Swp12.Pnt(0).X = PlaceP.X + Fb - Fs
                Swp12.Pnt(0).Y = PlaceP.Y
                Swp12.Pnt(0).Z = PlaceP.Z + Fh

                Swp12.Pnt(1).X = Swp12.Pnt(0).X + Fs
                Swp12.Pnt(1).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(1).Z = Swp12.Pnt(0).Z

                Swp12.Pnt(2).X = Swp12.Pnt(1).X
                Swp12.Pnt(2).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(2).Z = Swp12.Pnt(0).Z + Fs
            Else
                Swp12.Pnt(0).X = PlaceP.X
                Swp12.Pnt(0).Y = PlaceP.Y
                Swp12.Pnt(0).Z = PlaceP.Z + Fh

                Swp12.Pnt(1).X = Swp12.Pnt(0).X + Fb
                Swp12.Pnt(1).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(1).Z = Swp12.Pnt(0).Z

                Swp12.Pnt(2).X = Swp12.Pnt(1).X
                Swp12.Pnt(2).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(2).Z = Swp12.Pnt(0).Z + Fs
            End If

            Swp12.length = L
            Swp12.hk = Houkou.xz_y
            Swp12.LayerNo = ip
            Swp12.cR = -1
            Swp12.cG = -1
            Swp12.cB = -1
            Swp12.cA = -1
            Plt.Item.Add(Swp12)
        End If

        ' Back footing for FTp 1, 2, 6 and 7: an Fb by Fh block starting at the outer back face xx
        ' + B. For 6 and 7, xx equals PlaceP.X because FTp is not below 5.
        If FTp = 1 Or FTp = 6 Or FTp = 2 Or FTp = 7 Then
            Dim Swp11 As New CSwept34()
            Swp11.nPnt = 4
            Swp11.Pnt(0).X = xx + B
            Swp11.Pnt(0).Y = PlaceP.Y
            Swp11.Pnt(0).Z = PlaceP.Z
            Swp11.Pnt(1).X = Swp11.Pnt(0).X + Fb
            Swp11.Pnt(1).Y = Swp11.Pnt(0).Y
            Swp11.Pnt(1).Z = Swp11.Pnt(0).Z
            Swp11.Pnt(2).X = Swp11.Pnt(1).X
            Swp11.Pnt(2).Y = Swp11.Pnt(0).Y
            Swp11.Pnt(2).Z = Swp11.Pnt(0).Z + Fh
            Swp11.Pnt(3).X = Swp11.Pnt(0).X
            Swp11.Pnt(3).Y = Swp11.Pnt(0).Y
            Swp11.Pnt(3).Z = Swp11.Pnt(2).Z
            Swp11.length = L
            Swp11.hk = Houkou.xz_y
            Swp11.LayerNo = ip
            Swp11.cR = -1
            Swp11.cG = -1
            Swp11.cB = -1
            Swp11.cA = -1
            Plt.Item.Add(Swp11)

            Dim Swp12 As New CSwept34()
            Swp12.nPnt = 3
            ' FTp 1 and 6 place the Fs by Fs triangle against the back face; 2 and 7 span the
            ' block's full Fb and rise Fs at the face.
            If FTp = 1 Or FTp = 6 Then

                Swp12.Pnt(0).X = xx + B
                Swp12.Pnt(0).Y = PlaceP.Y
                Swp12.Pnt(0).Z = PlaceP.Z + Fh
                Swp12.Pnt(1).X = Swp12.Pnt(0).X + Fs
                Swp12.Pnt(1).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(1).Z = Swp12.Pnt(0).Z
                Swp12.Pnt(2).X = Swp12.Pnt(0).X
                Swp12.Pnt(2).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(2).Z = Swp12.Pnt(0).Z + Fs
            Else
                Swp12.Pnt(0).X = xx + B
                Swp12.Pnt(0).Y = PlaceP.Y
                Swp12.Pnt(0).Z = PlaceP.Z + Fh
                Swp12.Pnt(1).X = Swp12.Pnt(0).X + Fb
                Swp12.Pnt(1).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(1).Z = Swp12.Pnt(0).Z
                Swp12.Pnt(2).X = Swp12.Pnt(0).X
                Swp12.Pnt(2).Y = Swp12.Pnt(0).Y
                Swp12.Pnt(2).Z = Swp12.Pnt(0).Z + Fs
            End If
            Swp12.length = L
            Swp12.hk = Houkou.xz_y
            Swp12.LayerNo = ip
            Swp12.cR = -1
            Swp12.cG = -1
            Swp12.cB = -1
            Swp12.cA = -1
            Plt.Item.Add(Swp12)
        End If

    End Sub
End Class
