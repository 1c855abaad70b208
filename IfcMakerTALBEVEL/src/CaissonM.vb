' Builds the solid pieces of a box-shaped caisson and appends them, with the layers they are drawn
' on, to a shared part list: base slab, four outer walls, inner partitions, haunches, footings,
' top slab, and per-cell corner and banded pieces. Make3DModel first fills the slot-to-layer map
' SaveLayNo. It then walks a grid of nB by nL cells, sized by Bs and Ls, and emits pieces in a
' fixed order, starting from PlaceP and baseX. Walls with openings are handed cell by cell to
' Make_SlitWall. Stacked horizontal bands over the whole grid outline come from the
' Make_Nakadume_Part routines, which put band p on layer slot 23 plus p.
Partial Public Class CaissonM
    Inherits TalbevelBlockInfo

    ''' <summary>
    ''' Picks the variant. 0 makes the back wall H tall and uses plain layer names. 1 prefixes layer
    ''' names with 遊水部, and any other value prefixes 中詰部. Every non-zero value makes the back wall
    ''' Hsb tall instead of H.
    ''' </summary>
    Public CaissonType As Integer = 0 '0:一般,1:遊水部,2:中詰部   

    '引数値

    Public B As Double '函渠幅
    ''' <summary>
    ''' Overall Y extent. The same closing rule holds with Sr, Ls, Kb and Sl, since cells start at
    ''' PlaceP.Y+Sr and the left wall ends at PlaceP.Y+L.
    ''' </summary>
    Public L As Double '函渠長
    ''' <summary>
    ''' Measured from PlaceP.Z, so it includes the base slab. Walls, partitions and haunches stand
    ''' on Bp and reach at most PlaceP.Z+H, which makes the outer walls H-Bp tall.
    ''' </summary>
    Public H As Double '内空高
    ''' <summary>
    ''' Read only for the back wall, and only when CaissonType is not 0, where it replaces H as that
    ''' wall's top.
    ''' </summary>
    Public Hsb As Double '側壁高：上下床板付き函渠の時の中壁の高さ

    ''' <summary>
    ''' Front wall thickness in X at the baseX side, and also the X offset of the first cell. Each
    ''' of the four wall thicknesses drops its wall when it is 0.0001 or less.
    ''' </summary>
    Public Sf As Double '前面壁幅 任意
    Public Sb As Double '背面壁幅 任意
    ''' <summary>
    ''' Left and right wall thicknesses in Y. The right wall sits at PlaceP.Y, the left wall at
    ''' PlaceP.Y+L-Sl, and the first cell starts at PlaceP.Y+Sr.
    ''' </summary>
    Public Sl As Double '左側壁幅 任意 
    Public Sr As Double '右側壁幅 　任意

    ''' <summary>
    ''' Kl is the X thickness of the partitions between X cells, Kb the Y thickness of those between
    ''' Y cells. Every grid loop also adds them as the step between cells, so they shift positions
    ''' even when that partition is not drawn.
    ''' </summary>
    Public Kl As Double '中隔壁厚さ　任意
    Public Kb As Double '中隔壁厚さ　任意

    ''' <summary>
    ''' Base slab thickness. All walls start at PlaceP.Z+Bp, and the bottom horizontal haunches and
    ''' corner pyramids are made only when it exceeds 0.0001.
    ''' </summary>
    Public Bp As Double '底版厚さ 任意
    ''' <summary>
    ''' Leg length of the triangular haunches in each cell corner. The vertical haunches are made
    ''' only when it exceeds 0.0001, and the horizontal ones run Bs(i)-2*Hn or Ls(p)-2*Hn between
    ''' the corner pyramids.
    ''' </summary>
    Public Hn As Double 'ハンチ幅 任意
    ''' <summary>
    ''' Top slab thickness inside each cell, from PlaceP.Z+H-Up to PlaceP.Z+H. It also shortens the
    ''' vertical haunches. The top slab and its haunches are made only when it exceeds 0.0001.
    ''' </summary>
    Public Up As Double '(鉢巻高) 任意

    ''' <summary>
    ''' Cell counts across X and along Y. Bs needs at least nB entries and Ls at least nL, since
    ''' every grid loop indexes them up to these counts. Partitions are drawn only when the matching
    ''' count is above 1.
    ''' </summary>
    Public nB As Integer = 1 '内空部幅分割数
    Public nL As Integer = 1 '内空部長さ分割数

    ''' <summary>
    ''' Per-cell widths in X (Bs) and lengths in Y (Ls), read in order from the first cell. The
    ''' layout keeps a running position that adds each width plus Kl or Kb.
    ''' </summary>
    Public Bs As New List(Of Double) '部分長さ(lb)
    Public Ls As New List(Of Double) '部分長さ(ll)

    ''' <summary>
    ''' The code tests only these values. 1, 2, 3 or 4 add the front footing strip at PlaceP.X, and
    ''' 1, 2, 6 or 7 add the back strip at baseX+B. Any value below 5 shifts the body by Fb in X.
    ''' The default 5 is in neither list, so no footing is made; 1 and 2 give both strips.
    ''' </summary>
    Public FTp As Integer = 5   'フーチングタイプ（0：なし、1：幅広で両側拡幅、2：幅広で前面拡幅、3：幅広で背面拡幅、4：幅広で左側拡幅、5：幅広で右側拡幅、6：幅広で前面・背面拡幅、7：幅広で左側・右側拡幅  11：長尺Ⅱ型で両側拡幅、12：長尺Ⅱ型で前面拡幅、13：長尺Ⅱ型で背面拡幅、14：長尺Ⅱ型で左側拡幅、15：長尺Ⅱ型で右側拡幅、16：長尺Ⅱ型で前面・背面拡幅、17：長尺Ⅱ型で左側・右側拡幅 ）
    ''' <summary>
    ''' Footing strip width in X. For FTp below 5 it is also the body's X shift, so the front strip
    ''' ends exactly at the body's front face.
    ''' </summary>
    Public Fb As Double = 0 'フーチング短辺幅 
    ''' <summary>
    ''' Fh is the strip thickness above PlaceP.Z and Fs the triangle size on top of a strip; both
    ''' strips run the full length L.
    ''' </summary>
    Public Fh As Double = 0 'フーチング厚さ
    Public Fs As Double = 0 'フーチングハンチ幅

    '隔壁関連

    Public SlitSfSw As Integer = 0 ''隔壁有無　0：無し、1：有り―――――――――
    ''' <summary>
    ''' The front, back and Kl lists are indexed by Y cell (0 to nL-1); the right, left and Kb lists
    ''' by X cell (0 to nB-1). Every Kl partition reads the same SlitKl(p), and every Kb partition
    ''' the same SlitKb(i). The corner step in Make3DModel reads these lists whatever the switches
    ''' say, so they need entries even when no wall has openings.
    ''' </summary>
    Public SlitSf As New List(Of List(Of Kaikoubu))
    Public SlitSbSw As Integer = 0 ''隔壁有無
    Public SlitSb As New List(Of List(Of Kaikoubu))
    Public SlitSlSw As Integer = 0 ''隔壁有無
    Public SlitSl As New List(Of List(Of Kaikoubu))
    Public SlitSrSw As Integer = 0 ''隔壁有無
    Public SlitSr As New List(Of List(Of Kaikoubu))
    Public SlitKlSw As Integer = 0 ''隔壁有無
    Public SlitKl As New List(Of List(Of Kaikoubu))
    Public SlitKbSw As Integer = 0 ''隔壁有無
    Public SlitKb As New List(Of List(Of Kaikoubu))

    '各隔壁鉛直・水平幅
    '各隔壁鉛直・水平幅（下記Ｋ/Ｒを含む）
    Public KfHm As New List(Of KakufukuInp) '鉛直・水平幅(1:前面・背面隔壁,2:左側・右側隔壁,3:前面・背面と左側・右側隔壁の交わり部分)
    ''' <summary>
    ''' Passed on to the band routines. In Make_Nakadume_Part and Make_Nakadume_Part_Noface, 0
    ''' combined with a row-2 sw of 1 makes them return without drawing.
    ''' </summary>
    Public HmKSw As Integer = 0 '各種組み合わせ隔壁補強材　　　0:なしの場合、1ありの場合　全函渠で一軸上　
    ''' <summary>
    ''' Lowers the top of every inner partition by this amount. The vertical haunches subtract it
    ''' too, and add it back only at the four outer corners, which stand against full-height outer
    ''' walls.
    ''' </summary>
    Public HmKL As Double = 0 '各種組み合わせ隔壁補強材の高さ

    '中柱壁体関連

    Public Naka As New List(Of NakaUraM)    '中柱関連  
    ''' <summary>
    ''' Per-X-cell lowering of the band stack's top, passed on as wSH. Make3DModel appends nB zeros
    ''' on each call, so entries already present stay in front and are the ones read.
    ''' </summary>
    Public NakaAki As New List(Of Double)   '中柱の離し

    ''' <summary>
    ''' Make3DModel indexes KfHm(0), KfHm(1) and KfHm(2) directly, so all three rows must exist
    ''' before it runs.
    ''' </summary>
    Public Sub New()
        KfHm.Add(New KakufukuInp)
        KfHm.Add(New KakufukuInp)
        KfHm.Add(New KakufukuInp)
    End Sub

    ''' <summary>
    ''' psFlag 0 registers one layer per part kind: 23 fixed slots plus one per Naka entry. Any
    ''' other value points all 23 fixed slots at one layer named after the block. Pieces are then
    ''' appended to Plt.Item in a fixed order: slab, walls, partitions, haunches, footings, top
    ''' slab, then the per-cell corner and band calls, then the outline bands.
    ''' </summary>
    Public Overrides Sub Make3DModel(ByVal Plt As AsPltParts, ByVal psFlag As Integer)
        ' New layer numbers continue after the layers already in Plt. SaveBlkOffset, the block
        ' count before this block, is stored in every layer made here.
        Dim SaveLayOffset As Integer = Plt.Layer.Count
        Dim SaveBlkOffset As Integer = Plt.Block.Count
        ' Slot-to-layer-number map read by every piece below. Slots 0 to 22 are the fixed part
        ' kinds, in the order they are registered; slot 23 onward are the Naka layers.
        Dim SaveLayNo As New List(Of Integer)
        Dim i As Integer
        Dim p As Integer

        'レイヤー名をセットする
        If psFlag = 0 Then
            ' Slots 0 to 22 get distinct numbers, SaveLayOffset+1 to SaveLayOffset+23.
            For i = 1 To 10 + 13
                SaveLayNo.Add(SaveLayOffset + i)
            Next

            ' One extra slot per Naka entry, so SaveLayNo(23 + i) is the number for Naka(i). Slot 23
            ' is there even with no Naka, as the fill calls read it.
            For i = 1 To Math.Max(Naka.Count, 1)
                SaveLayNo.Add(SaveLayOffset + 10 + 13 + i)
            Next

            ' All three variants register the same 23 kinds; only the name prefix changes with
            ' CaissonType, and each layer takes the block colour clR to clA.
            If Me.CaissonType = 0 Then
                Plt.Layer.Add(New CLayer(SaveLayNo(0), "底版", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(1), "前壁", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(2), "後壁", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(3), "側壁左", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(4), "側壁右", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(5), "隔壁法平方向", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(6), "隔壁法直方向", SaveBlkOffset, clR, clG, clB, clA))

                Plt.Layer.Add(New CLayer(SaveLayNo(7), "鉛直ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(8), "水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(9), "隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                Plt.Layer.Add(New CLayer(SaveLayNo(10), "フーチング", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(11), "上床版", SaveBlkOffset, clR, clG, clB, clA))
                '上床版ハンチ拡幅
                Plt.Layer.Add(New CLayer(SaveLayNo(12), "上床版 水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(13), "上床版 隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                'カスタムレイヤーを追加
                Plt.Layer.Add(New CLayer(SaveLayNo(14), "拡幅部A－拡幅      ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(15), "拡幅部A－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(16), "拡幅部A－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                Plt.Layer.Add(New CLayer(SaveLayNo(17), "拡幅部B－拡幅      ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(18), "拡幅部B－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(19), "拡幅部B－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                Plt.Layer.Add(New CLayer(SaveLayNo(20), "鉢巻部－拡幅       ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(21), "鉢巻部－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                Plt.Layer.Add(New CLayer(SaveLayNo(22), "鉢巻部－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                'カスタムレイヤーを追加
                For i = 0 To Naka.Count - 1
                    ' Naka layers take each entry's own name and colour, at SaveLayNo(23+i).
                    Plt.Layer.Add(New CLayer(SaveLayNo(23 + i), Naka(i).Name, SaveBlkOffset, Naka(i).R, Naka(i).G, Naka(i).B, Naka(i).A))
                Next
            Else

                If Me.CaissonType = 1 Then
                    Plt.Layer.Add(New CLayer(SaveLayNo(0), "遊水部 底版", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(1), "遊水部 前壁", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(2), "遊水部 後壁", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(3), "遊水部 側壁左", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(4), "遊水部 側壁右", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(5), "遊水部 隔壁法平方向", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(6), "遊水部 隔壁法直方向", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(7), "遊水部 鉛直ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(8), "遊水部 水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(9), "遊水部 隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(10), "遊水部 フーチング", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(11), "遊水部 上床版", SaveBlkOffset, clR, clG, clB, clA))
                    '上床版ハンチ拡幅
                    Plt.Layer.Add(New CLayer(SaveLayNo(12), "遊水部 上床版 水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(13), "遊水部 上床版 隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    'カスタムレイヤーを追加
                    Plt.Layer.Add(New CLayer(SaveLayNo(14), "遊水部 拡幅部A－拡幅      ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(15), "遊水部 拡幅部A－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(16), "遊水部 拡幅部A－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(17), "遊水部 拡幅部B－拡幅      ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(18), "遊水部 拡幅部B－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(19), "遊水部 拡幅部B－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(20), "遊水部 鉢巻部－拡幅       ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(21), "遊水部 鉢巻部－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(22), "遊水部 鉢巻部－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    'カスタムレイヤーを追加
                    For i = 0 To Naka.Count - 1
                        Plt.Layer.Add(New CLayer(SaveLayNo(23 + i), Naka(i).Name, SaveBlkOffset, Naka(i).R, Naka(i).G, Naka(i).B, Naka(i).A))
                    Next
                Else
                    Plt.Layer.Add(New CLayer(SaveLayNo(0), "中詰部 底版", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(1), "中詰部 前壁", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(2), "中詰部 後壁", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(3), "中詰部 側壁左", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(4), "中詰部 側壁右", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(5), "中詰部 隔壁法平方向", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(6), "中詰部 隔壁法直方向", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(7), "中詰部 鉛直ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(8), "中詰部 水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(9), "中詰部 隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(10), "中詰部 フーチング", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(11), "中詰部 上床版", SaveBlkOffset, clR, clG, clB, clA))
                    '上床版ハンチ拡幅
                    Plt.Layer.Add(New CLayer(SaveLayNo(12), "中詰部 上床版 水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(13), "中詰部 上床版 隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    'カスタムレイヤーを追加
                    Plt.Layer.Add(New CLayer(SaveLayNo(14), "中詰部 拡幅部A－拡幅      ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(15), "中詰部 拡幅部A－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(16), "中詰部 拡幅部A－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(17), "中詰部 拡幅部B－拡幅      ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(18), "中詰部 拡幅部B－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(19), "中詰部 拡幅部B－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    Plt.Layer.Add(New CLayer(SaveLayNo(20), "中詰部 鉢巻部－拡幅       ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(21), "中詰部 鉢巻部－水平ハンチ", SaveBlkOffset, clR, clG, clB, clA))
                    Plt.Layer.Add(New CLayer(SaveLayNo(22), "中詰部 鉢巻部－隅角ハンチ", SaveBlkOffset, clR, clG, clB, clA))

                    'カスタムレイヤーを追加
                    For i = 0 To Naka.Count - 1
                        Plt.Layer.Add(New CLayer(SaveLayNo(23 + i), Naka(i).Name, SaveBlkOffset, Naka(i).R, Naka(i).G, Naka(i).B, Naka(i).A))
                    Next
                End If
            End If
        Else
            For i = 1 To 10 + 13
                ' All fixed slots share SaveLayOffset+1, so every structural piece goes to one
                ' layer.
                SaveLayNo.Add(SaveLayOffset + 1)
            Next

            ' Here the Naka slots from index 23 on start at SaveLayOffset + 2; slot 23 is always there.
            For i = 1 To Math.Max(Naka.Count, 1)
                SaveLayNo.Add(SaveLayOffset + 1 + i)
            Next

            '親ブロックの時のみ作成
            If Me.CaissonType = 0 Then
                ' Only slot 0 needs registering here, since slots 1 to 22 carry the same number.
                Plt.Layer.Add(New CLayer(SaveLayNo(0), Me.Name, SaveBlkOffset, clR, clG, clB, clA))

                'カスタムレイヤーを追加
                For i = 0 To Naka.Count - 1
                    Plt.Layer.Add(New CLayer(SaveLayNo(23 + i), Naka(i).Name, SaveBlkOffset, Naka(i).R, Naka(i).G, Naka(i).B, Naka(i).A))
                Next
            Else

                If Me.CaissonType = 1 Then
                    Plt.Layer.Add(New CLayer(SaveLayNo(0), Me.Name + "遊水部", SaveBlkOffset, clR, clG, clB, clA))

                    'カスタムレイヤーを追加
                    For i = 0 To Naka.Count - 1
                        Plt.Layer.Add(New CLayer(SaveLayNo(23 + i), Naka(i).Name, SaveBlkOffset, Naka(i).R, Naka(i).G, Naka(i).B, Naka(i).A))
                    Next
                Else
                    Plt.Layer.Add(New CLayer(SaveLayNo(0), Me.Name + "中詰部", SaveBlkOffset, clR, clG, clB, clA))

                    'カスタムレイヤーを追加
                    For i = 0 To Naka.Count - 1
                        Plt.Layer.Add(New CLayer(SaveLayNo(23 + i), Naka(i).Name, SaveBlkOffset, Naka(i).R, Naka(i).G, Naka(i).B, Naka(i).A))
                    Next
                End If
            End If
        End If

        '================================================================================================
        Dim SaveLayerNo As Integer
        '底版幅
        Dim baseX As Double
        Dim sx As Double
        Dim sy As Double
        ' Footing types below 5 move the whole body forward by Fb, which leaves room for the front
        ' footing strip drawn from PlaceP.X. For example, PlaceP.X=0 and Fb=1.2 give baseX=1.2,
        ' and the front wall starts there.
        If Me.FTp < 5 Then
            baseX = PlaceP.X + Fb
        Else
            baseX = PlaceP.X
        End If

        ''''ポケット　基本位置を左前隅とする
        SaveLayerNo = SaveLayNo(0)
        If Me.Bp > 0.0001 Then
            Dim Sw1 As CSwept34
            Sw1 = New CSwept34
            Sw1.nPnt = 4
            ' Profile corners run counter-clockwise from the low-X low-Y corner: (0,0), (B,0),
            ' (B,L), (0,L) relative to baseX and PlaceP.Y.
            Sw1.Pnt(0).X = baseX
            Sw1.Pnt(0).Y = PlaceP.Y
            Sw1.Pnt(0).Z = PlaceP.Z

            Sw1.Pnt(1).X = Sw1.Pnt(0).X + Me.B
            Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
            Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

            Sw1.Pnt(2).X = Sw1.Pnt(1).X
            Sw1.Pnt(2).Y = Sw1.Pnt(1).Y + Me.L
            Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

            Sw1.Pnt(3).X = Sw1.Pnt(0).X
            Sw1.Pnt(3).Y = Sw1.Pnt(2).Y
            Sw1.Pnt(3).Z = Sw1.Pnt(0).Z

            Sw1.length = Me.Bp
            Sw1.hk = Houkou.xy_z
            Sw1.LayerNo = SaveLayerNo
            Sw1.cR = -1
            Sw1.cG = -1
            Sw1.cB = -1
            Sw1.cA = -1

            Plt.Item.Add(Sw1)
        End If


        ''''' 前壁
        SaveLayerNo = SaveLayNo(1)
        If Me.Sf > 0.0001 Then

            Dim Sw1 As CSwept34
            Dim Sw2 As CSwept34

            ' With openings, the front wall is split along Y. Each stretch that does not face a
            ' cell (the Sr end, each Kb crossing, the Sl end) is a solid piece, and each cell gets
            ' a Make_SlitWall panel.
            If Me.SlitSfSw = 1 Then  '隔壁あり
                Dim SaveVec As New OpenTK.Vector3d
                Dim wSf As Double
                Dim wSL As Double
                Dim wSH As Double
                Dim y2 As Double
                Dim y3 As Double

                wSf = Me.Sf
                ' Height above the slab. SaveVec.Z is the wall top PlaceP.Z+H, and the solid
                ' pieces start wSH below it, at PlaceP.Z+Bp.
                wSH = Me.H - Me.Bp
                sy = PlaceP.Y + Me.Sr

                SaveVec.X = baseX
                SaveVec.Z = PlaceP.Z + Me.H

                y2 = PlaceP.Y

                ' y2 is the end of the previous cell and y3 the start of this one. With Sr=0.5,
                ' Ls={3,3}, Kb=0.4 and Sl=0.5 (L=7.4), the pieces are: solid 0-0.5, panel 0.5-3.5,
                ' solid 3.5-3.9, panel 3.9-6.9, and the closing piece 6.9-7.4.
                For i = 0 To Me.nL - 1

                    wSL = Me.Ls(i)
                    SaveVec.Y = sy
                    y3 = SaveVec.Y

                    Sw1 = New CSwept34
                    Sw1.nPnt = 4
                    Sw1.Pnt(0).X = SaveVec.X
                    Sw1.Pnt(0).Y = y2
                    Sw1.Pnt(0).Z = SaveVec.Z - wSH

                    Sw1.Pnt(1).X = Sw1.Pnt(0).X + wSf
                    Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
                    Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(2).X = Sw1.Pnt(1).X
                    Sw1.Pnt(2).Y = y3
                    Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(3).X = Sw1.Pnt(0).X
                    Sw1.Pnt(3).Y = Sw1.Pnt(2).Y
                    Sw1.Pnt(3).Z = Sw1.Pnt(0).Z

                    Sw1.length = wSH
                    Sw1.hk = Houkou.xy_z
                    Sw1.LayerNo = SaveLayerNo
                    Sw1.cR = -1
                    Sw1.cG = -1
                    Sw1.cB = -1
                    Sw1.cA = -1
                    Plt.Item.Add(Sw1)

                    ' SaveVec is passed as both base point and second point, so the first-opening
                    ' offset inside the panel is zero. The panel spans wSf in X, Ls(i) in Y, and
                    ' wSH below the top.
                    Me.Make_SlitWall(SaveVec, wSf, wSL, wSH, 0, Me.SlitSf(i), SaveVec, Plt, SaveLayerNo)
                    ' sy jumps over the cell and the Kb partition after it. y2 marks where the
                    ' cell ended, which starts the next solid piece.
                    sy = sy + Me.Ls(i) + Me.Kb
                    y2 = y3 + wSL
                Next

                ' Closing solid from the last cell's end to the far edge, covering the depth of
                ' the Sl wall.
                y3 = PlaceP.Y + Me.L
                Sw2 = New CSwept34
                Sw2.nPnt = 4
                Sw2.Pnt(0).X = SaveVec.X
                Sw2.Pnt(0).Y = y2
                Sw2.Pnt(0).Z = SaveVec.Z - wSH

                Sw2.Pnt(1).X = Sw2.Pnt(0).X + wSf
                Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(2).X = Sw2.Pnt(1).X
                Sw2.Pnt(2).Y = y3
                Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(3).X = Sw2.Pnt(0).X
                Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                Sw2.length = wSH
                Sw2.hk = Houkou.xy_z
                Sw2.LayerNo = SaveLayerNo
                Sw2.cR = -1
                Sw2.cG = -1
                Sw2.cB = -1
                Sw2.cA = -1
                Plt.Item.Add(Sw2)

            Else
                ' Without openings, one piece covers the full length L, including the stretches
                ' where the side walls meet it.
                Sw2 = New CSwept34 '隔壁なし
                Sw2.nPnt = 4
                Sw2.Pnt(0).X = baseX
                Sw2.Pnt(0).Y = PlaceP.Y
                Sw2.Pnt(0).Z = PlaceP.Z + Me.Bp

                Sw2.Pnt(1).X = Sw2.Pnt(0).X + Me.Sf
                Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(2).X = Sw2.Pnt(1).X
                Sw2.Pnt(2).Y = Sw2.Pnt(1).Y + Me.L
                Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(3).X = Sw2.Pnt(0).X
                Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                Sw2.length = Me.H - Me.Bp
                Sw2.hk = Houkou.xy_z
                Sw2.LayerNo = SaveLayerNo
                Sw2.cR = -1
                Sw2.cG = -1
                Sw2.cB = -1
                Sw2.cA = -1
                Plt.Item.Add(Sw2)
            End If
        End If

        '''''■　後壁  
        SaveLayerNo = SaveLayNo(2)
        ' Back wall, built like the front wall but at the far X face, with a top that depends on
        ' CaissonType.
        If Me.Sb > 0.0001 Then

            Dim Sw1 As CSwept34
            Dim Sw2 As CSwept34
            Dim by As Double

            ' Back wall top: H for CaissonType 0, Hsb otherwise. Its solid pieces and panels all
            ' span by-Bp above the slab.
            If Me.CaissonType = 0 Then
                by = Me.H
            Else
                by = Me.Hsb
            End If

            If Me.SlitSbSw = 1 Then  '隔壁あり
                Dim SaveVec As New OpenTK.Vector3d

                Dim wBw As Double
                Dim wHw As Double
                Dim wSL As Double
                Dim y2 As Double
                Dim y3 As Double

                wBw = Me.Sb
                wHw = by - Me.Bp

                sy = PlaceP.Y + Me.Sr

                ' Flush with the body's far X edge, baseX+B. The opening layout along Y is the
                ' same as the front wall's.
                SaveVec.X = baseX + Me.B - Me.Sb
                SaveVec.Z = PlaceP.Z + by

                y2 = PlaceP.Y

                For i = 0 To Me.nL - 1

                    wSL = Me.Ls(i)
                    SaveVec.Y = sy
                    y3 = SaveVec.Y

                    Sw1 = New CSwept34
                    Sw1.nPnt = 4
                    Sw1.Pnt(0).X = SaveVec.X
                    Sw1.Pnt(0).Y = y2
                    Sw1.Pnt(0).Z = SaveVec.Z - wHw

                    Sw1.Pnt(1).X = Sw1.Pnt(0).X + wBw
                    Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
                    Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(2).X = Sw1.Pnt(1).X
                    Sw1.Pnt(2).Y = y3
                    Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(3).X = Sw1.Pnt(0).X
                    Sw1.Pnt(3).Y = Sw1.Pnt(2).Y
                    Sw1.Pnt(3).Z = Sw1.Pnt(0).Z

                    Sw1.length = wHw
                    Sw1.hk = Houkou.xy_z
                    Sw1.LayerNo = SaveLayerNo
                    Sw1.cR = -1
                    Sw1.cG = -1
                    Sw1.cB = -1
                    Sw1.cA = -1
                    Plt.Item.Add(Sw1)

                    Me.Make_SlitWall(SaveVec, wBw, wSL, wHw, 0, Me.SlitSb(i), SaveVec, Plt, SaveLayerNo)
                    sy = sy + Me.Ls(i) + Me.Kb
                    y2 = y3 + wSL
                Next

                y3 = PlaceP.Y + Me.L
                Sw2 = New CSwept34
                Sw2.nPnt = 4
                Sw2.Pnt(0).X = SaveVec.X
                Sw2.Pnt(0).Y = y2
                Sw2.Pnt(0).Z = SaveVec.Z - wHw

                Sw2.Pnt(1).X = Sw2.Pnt(0).X + wBw
                Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(2).X = Sw2.Pnt(1).X
                Sw2.Pnt(2).Y = y3
                Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(3).X = Sw2.Pnt(0).X
                Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                Sw2.length = wHw
                Sw2.hk = Houkou.xy_z
                Sw2.LayerNo = SaveLayerNo
                Sw2.cR = -1
                Sw2.cG = -1
                Sw2.cB = -1
                Sw2.cA = -1
                Plt.Item.Add(Sw2)
            Else
                Sw1 = New CSwept34 '隔壁なし
                Sw1.nPnt = 4
                Sw1.Pnt(0).X = baseX + Me.B - Me.Sb
                Sw1.Pnt(0).Y = PlaceP.Y
                Sw1.Pnt(0).Z = PlaceP.Z + Me.Bp

                Sw1.Pnt(1).X = Sw1.Pnt(0).X + Me.Sb
                Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
                Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                Sw1.Pnt(2).X = Sw1.Pnt(1).X
                Sw1.Pnt(2).Y = Sw1.Pnt(1).Y + Me.L
                Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                Sw1.Pnt(3).X = Sw1.Pnt(0).X
                Sw1.Pnt(3).Y = Sw1.Pnt(2).Y
                Sw1.Pnt(3).Z = Sw1.Pnt(0).Z
                Sw1.length = by - Me.Bp
                Sw1.hk = Houkou.xy_z
                Sw1.LayerNo = SaveLayerNo
                Sw1.cR = -1
                Sw1.cG = -1
                Sw1.cB = -1
                Sw1.cA = -1
                Plt.Item.Add(Sw1)
            End If
        End If

        '''''■　左壁
        SaveLayerNo = SaveLayNo(3)
        ' Left wall, at the high-Y end. The right wall that follows mirrors it at PlaceP.Y with
        ' thickness Sr.
        If Me.Sl > 0.0001 Then

            Dim Sw2 As CSwept34

            If Me.SlitSlSw = 1 Then  '隔壁あり
                Dim SaveVec As New OpenTK.Vector3d

                Dim wHw As Double
                Dim wSL As Double
                Dim wSH As Double
                Dim x1 As Double
                Dim x2 As Double

                ' The left wall runs in X between the front and back walls. Its panels use the
                ' wall thickness Sl as their Y size, with direction 1.
                wHw = (Me.H - Me.Bp) '距離
                wSH = Me.Sl

                sx = baseX + Me.Sf
                ' Placed at the far Y edge, so the wall occupies PlaceP.Y+L-Sl to PlaceP.Y+L.
                sy = PlaceP.Y + Me.L - Me.Sl '左壁のため　Lから隔壁の厚さを引く

                SaveVec.Y = sy
                SaveVec.Z = PlaceP.Z + Me.H

                For i = 0 To Me.nB - 1

                    wSL = Me.Bs(i)
                    SaveVec.X = sx
                    x2 = SaveVec.X

                    ' Only the Kl gaps between cells need solid pieces. The two ends are already
                    ' covered by the front and back walls, which span the full length L.
                    If i > 0 Then
                        Sw2 = New CSwept34
                        Sw2.nPnt = 4
                        Sw2.Pnt(0).X = x1
                        Sw2.Pnt(0).Y = SaveVec.Y
                        Sw2.Pnt(0).Z = SaveVec.Z - wHw

                        Sw2.Pnt(1).X = x2
                        Sw2.Pnt(1).Y = SaveVec.Y
                        Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(2).X = x2
                        Sw2.Pnt(2).Y = SaveVec.Y + wSH
                        Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(3).X = x1
                        Sw2.Pnt(3).Y = SaveVec.Y + wSH
                        Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                        Sw2.length = wHw
                        Sw2.hk = Houkou.xy_z
                        Sw2.LayerNo = SaveLayerNo
                        Sw2.cR = -1
                        Sw2.cG = -1
                        Sw2.cB = -1
                        Sw2.cA = -1
                        Plt.Item.Add(Sw2)

                    End If

                    ' Direction 1 lays the openings along X, and wSL is the cell width Bs(i). x1
                    ' becomes the end of this cell, ready for the next gap.
                    Me.Make_SlitWall(SaveVec, wSL, wSH, wHw, 1, Me.SlitSl(i), SaveVec, Plt, SaveLayerNo)
                    sx = sx + Me.Bs(i) + Me.Kl
                    x1 = x2 + wSL
                Next
            Else
                Sw2 = New CSwept34 '隔壁なし
                Sw2.nPnt = 4
                Sw2.Pnt(0).X = baseX + Me.Sf
                Sw2.Pnt(0).Y = PlaceP.Y + Me.L - Me.Sl
                Sw2.Pnt(0).Z = PlaceP.Z + Me.Bp

                Sw2.Pnt(1).X = baseX + Me.B - Me.Sb
                Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(2).X = Sw2.Pnt(1).X
                Sw2.Pnt(2).Y = Sw2.Pnt(1).Y + Me.Sl
                Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(3).X = Sw2.Pnt(0).X
                Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                Sw2.length = Me.H - Me.Bp
                Sw2.hk = Houkou.xy_z
                Sw2.LayerNo = SaveLayerNo
                Sw2.cR = -1
                Sw2.cG = -1
                Sw2.cB = -1
                Sw2.cA = -1
                Plt.Item.Add(Sw2)
            End If
        End If

        '''''■　  右壁
        SaveLayerNo = SaveLayNo(4)
        If Me.Sr > 0.0001 Then

            Dim Sw2 As CSwept34

            If Me.SlitSrSw = 1 Then  '隔壁あり
                Dim SaveVec As New OpenTK.Vector3d

                Dim wHw As Double
                Dim wSL As Double
                Dim wSH As Double
                Dim x1 As Double
                Dim x2 As Double

                ' Same scheme as the left wall, but the wall starts at PlaceP.Y and its depth is
                ' Sr.
                wHw = (Me.H - Me.Bp)
                wSH = Me.Sr

                sx = baseX + Me.Sf
                sy = PlaceP.Y

                SaveVec.Y = sy
                SaveVec.Z = PlaceP.Z + Me.H

                For i = 0 To Me.nB - 1

                    wSL = Me.Bs(i)
                    SaveVec.X = sx
                    x2 = SaveVec.X

                    If i > 0 Then

                        Sw2 = New CSwept34
                        Sw2.nPnt = 4
                        Sw2.Pnt(0).X = x1
                        Sw2.Pnt(0).Y = SaveVec.Y
                        Sw2.Pnt(0).Z = SaveVec.Z - wHw

                        Sw2.Pnt(1).X = x2
                        Sw2.Pnt(1).Y = SaveVec.Y
                        Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(2).X = x2
                        Sw2.Pnt(2).Y = SaveVec.Y + wSH
                        Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(3).X = x1
                        Sw2.Pnt(3).Y = SaveVec.Y + wSH
                        Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                        Sw2.length = wHw
                        Sw2.hk = Houkou.xy_z
                        Sw2.LayerNo = SaveLayerNo
                        Sw2.cR = -1
                        Sw2.cG = -1
                        Sw2.cB = -1
                        Sw2.cA = -1
                        Plt.Item.Add(Sw2)
                    End If

                    Me.Make_SlitWall(SaveVec, wSL, wSH, wHw, 1, Me.SlitSr(i), SaveVec, Plt, SaveLayerNo)
                    sx = sx + Me.Bs(i) + Me.Kl
                    x1 = x2 + wSL
                Next
            Else
                Sw2 = New CSwept34 '隔壁なし
                Sw2.nPnt = 4
                Sw2.Pnt(0).X = baseX + Me.Sf
                Sw2.Pnt(0).Y = PlaceP.Y
                Sw2.Pnt(0).Z = PlaceP.Z + Me.Bp

                Sw2.Pnt(1).X = baseX + Me.B - Me.Sb
                Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(2).X = Sw2.Pnt(1).X
                Sw2.Pnt(2).Y = Sw2.Pnt(1).Y + Me.Sr
                Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                Sw2.Pnt(3).X = Sw2.Pnt(0).X
                Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                Sw2.length = Me.H - Me.Bp
                Sw2.hk = Houkou.xy_z
                Sw2.LayerNo = SaveLayerNo
                Sw2.cR = -1
                Sw2.cG = -1
                Sw2.cB = -1
                Sw2.cA = -1
                Plt.Item.Add(Sw2)
            End If
        End If

        '''''■　中隔壁（法平方向）
        SaveLayerNo = SaveLayNo(5)
        ' Partitions between X cells, one per boundary (nB-1 of them). Each is Kl thick in X and
        ' stops HmKL below the outer walls' top.
        If Me.Kl > 0.0001 And Me.nB > 1 Then

            Dim Sw2 As CSwept34

            If Me.SlitKlSw = 1 Then  '隔壁あり
                Dim SaveVec As New OpenTK.Vector3d

                Dim wHw As Double
                Dim wSL As Double
                Dim wTw As Double
                Dim y2 As Double
                Dim y3 As Double

                wTw = Me.Kl
                ' Partition height above the slab, so the panel top SaveVec.Z is PlaceP.Z+H-HmKL.
                wHw = (Me.H - Me.Bp - Me.HmKL)

                ' The first partition starts right after the first cell.
                sx = baseX + Me.Sf + Me.Bs(0)

                For i = 1 To Me.nB - 1
                    sy = PlaceP.Y + Me.Sr

                    SaveVec.X = sx
                    SaveVec.Z = PlaceP.Z + Me.Bp + wHw
                    y2 = PlaceP.Y

                    For p = 0 To Me.nL - 1

                        wSL = Me.Ls(p)
                        SaveVec.Y = sy
                        y3 = SaveVec.Y

                        ' For p>0, the stretch from the previous cell's end to this cell's start
                        ' is the crossing with a Kb partition, and it is filled solid here. The Kb
                        ' code below draws only spans that face cells, so crossings come from this
                        ' loop in both modes.
                        If p > 0 Then
                            Sw2 = New CSwept34
                            Sw2.nPnt = 4
                            Sw2.Pnt(0).X = SaveVec.X
                            Sw2.Pnt(0).Y = y2
                            Sw2.Pnt(0).Z = SaveVec.Z - wHw

                            Sw2.Pnt(1).X = Sw2.Pnt(0).X + wTw
                            Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                            Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                            Sw2.Pnt(2).X = Sw2.Pnt(1).X
                            Sw2.Pnt(2).Y = y3
                            Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                            Sw2.Pnt(3).X = Sw2.Pnt(0).X
                            Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                            Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                            Sw2.length = wHw
                            Sw2.hk = Houkou.xy_z
                            Sw2.LayerNo = SaveLayerNo
                            Sw2.cR = -1
                            Sw2.cG = -1
                            Sw2.cB = -1
                            Sw2.cA = -1
                            Plt.Item.Add(Sw2)
                        End If

                        ' Every partition reads the same SlitKl(p), so all Kl partitions get
                        ' identical openings per Y cell.
                        Me.Make_SlitWall(SaveVec, wTw, wSL, wHw, 0, Me.SlitKl(p), SaveVec, Plt, SaveLayerNo)
                        sy = sy + Me.Ls(p) + Me.Kb
                        y2 = y3 + wSL
                    Next
                    sx = sx + Me.Bs(i) + Me.Kl
                Next
            Else

                ' Without openings, each partition is one piece spanning the inner length from
                ' PlaceP.Y+Sr to PlaceP.Y+L-Sl. That piece also covers the crossings with Kb
                ' partitions.
                sx = baseX + Me.Sf + Me.Bs(0)

                For i = 1 To Me.nB - 1
                    Sw2 = New CSwept34 '隔壁なし
                    Sw2.nPnt = 4
                    Sw2.Pnt(0).X = sx
                    Sw2.Pnt(0).Y = PlaceP.Y + Me.Sr
                    Sw2.Pnt(0).Z = PlaceP.Z + Me.Bp

                    Sw2.Pnt(1).X = Sw2.Pnt(0).X + Me.Kl
                    Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                    Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(2).X = Sw2.Pnt(1).X
                    Sw2.Pnt(2).Y = PlaceP.Y + Me.L - Me.Sl
                    Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(3).X = Sw2.Pnt(0).X
                    Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                    Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                    Sw2.length = Me.H - Me.Bp - Me.HmKL
                    Sw2.hk = Houkou.xy_z
                    Sw2.LayerNo = SaveLayerNo
                    Sw2.cR = -1
                    Sw2.cG = -1
                    Sw2.cB = -1
                    Sw2.cA = -1
                    Plt.Item.Add(Sw2)

                    sx = sx + Me.Kl + Me.Bs(i)
                Next
            End If
        End If

        '''''■　中隔壁（法直方向）
        SaveLayerNo = SaveLayNo(6)
        ' Partitions between Y cells. They are drawn cell by cell in X and span only Bs(i),
        ' because the Kl partitions already fill the crossings.
        If Me.Kb > 0.0001 And Me.nL > 1 Then

            Dim Sw2 As CSwept34

            If Me.SlitKbSw = 1 Then  '隔壁あり
                Dim SaveVec As New OpenTK.Vector3d

                Dim wTw As Double
                Dim wHw As Double
                Dim wSL As Double

                wTw = Me.Kb '隔壁の厚み
                wHw = Me.H - Me.Bp - Me.HmKL   '隔壁の鉛直方向の高さ

                ' The first Kb partition starts after the first Y cell.
                sy = PlaceP.Y + Me.Sr + Me.Ls(0)

                SaveVec.Z = PlaceP.Z + Me.Bp + wHw
                ' The outer loop runs over Kb partitions and the inner loop over X cells; sx
                ' restarts at baseX+Sf for each partition.
                For p = 1 To Me.nL - 1

                    sx = baseX + Me.Sf
                    SaveVec.Y = sy
                    For i = 0 To Me.nB - 1

                        wSL = Me.Bs(i)
                        SaveVec.X = sx

                        ' Direction 1 lays the openings along X, across the cell width. SlitKb(i)
                        ' is shared by every Kb partition.
                        Me.Make_SlitWall(SaveVec, wSL, wTw, wHw, 1, Me.SlitKb(i), SaveVec, Plt, SaveLayerNo)
                        sx = sx + Me.Bs(i) + Me.Kl
                    Next
                    sy = sy + Me.Ls(p) + Me.Kb
                Next
            Else

                sy = PlaceP.Y + Me.Sr + Me.Ls(0)

                For p = 1 To Me.nL - 1

                    sx = baseX + Me.Sf
                    For i = 0 To Me.nB - 1

                        Sw2 = New CSwept34
                        Sw2.nPnt = 4
                        Sw2.Pnt(0).X = sx
                        Sw2.Pnt(0).Y = sy
                        Sw2.Pnt(0).Z = PlaceP.Z + Me.Bp

                        Sw2.Pnt(1).X = Sw2.Pnt(0).X + Me.Bs(i)
                        Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                        Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(2).X = Sw2.Pnt(1).X
                        Sw2.Pnt(2).Y = Sw2.Pnt(1).Y + Me.Kb
                        Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(3).X = Sw2.Pnt(0).X
                        Sw2.Pnt(3).Y = Sw2.Pnt(2).Y
                        Sw2.Pnt(3).Z = Sw2.Pnt(0).Z

                        Sw2.length = Me.H - Me.Bp - Me.HmKL
                        Sw2.hk = Houkou.xy_z
                        Sw2.LayerNo = SaveLayerNo
                        Sw2.cR = -1
                        Sw2.cG = -1
                        Sw2.cB = -1
                        Sw2.cA = -1
                        Plt.Item.Add(Sw2)

                        sx = sx + Me.Bs(i) + Me.Kl
                    Next
                    sy = sy + Me.Kb + Me.Ls(p)
                Next
            End If
        End If

        ' Height of the vertical haunches above the slab: clear height minus top slab minus HmKL.
        ' For example, H=10, Bp=1, Up=0.5 and HmKL=1 give 7.5, while the outer corners get 8.5 and
        ' so reach PlaceP.Z+9.5, the top slab's underside.
        Dim Hn2 As Double '鉛直方向
        '################ BLOCK間で共通 ハンチ(法平方向、直法の平方向） Me.Sl + kl スタート位置：前面背面幅+前面幅   
        If Me.Hn > 0.0001 Then
            Hn2 = Me.H - Me.Bp - Me.Up - Me.HmKL
            '''''■　鉛直ハンチ 直法長さ分割LL左から
            Dim Sw1, Sw2, Sw3, Sw4 As CSwept34

            sx = baseX + Me.Sf

            '■　□　円筒作成
            For i = 0 To Me.nB - 1
                sy = PlaceP.Y + Me.Sr

                ' Each cell gets four vertical triangular prisms, one in each inner corner, with
                ' legs Hn along the cell's two walls. sx,sy is the cell's low-X low-Y corner.
                For p = 0 To Me.nL - 1
                    '■　基本　前面・左面隅
                    SaveLayerNo = SaveLayNo(7)

                    Sw1 = New CSwept34
                    Sw1.nPnt = 3
                    Sw1.Pnt(0).X = sx
                    Sw1.Pnt(0).Y = sy
                    Sw1.Pnt(0).Z = PlaceP.Z + Me.Bp

                    Sw1.Pnt(1).X = Sw1.Pnt(0).X + Me.Hn
                    Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
                    Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(2).X = Sw1.Pnt(0).X
                    Sw1.Pnt(2).Y = Sw1.Pnt(0).Y + Me.Hn
                    Sw1.Pnt(2).Z = Sw1.Pnt(0).Z
                    ' Only the prism at the caisson's outer corner is lengthened by HmKL. The
                    ' other three corner prisms of this cell follow the same rule through their
                    ' own index tests.
                    If i = 0 And p = 0 Then
                        Sw1.length = Hn2 + Me.HmKL
                    Else
                        Sw1.length = Hn2
                    End If

                    Sw1.hk = Houkou.xy_z
                    Sw1.LayerNo = SaveLayerNo
                    Sw1.cR = -1
                    Sw1.cG = -1
                    Sw1.cB = -1
                    Sw1.cA = -1
                    Plt.Item.Add(Sw1)

                    '■　上面・背面隅
                    Sw2 = New CSwept34
                    Sw2.nPnt = 3
                    Sw2.Pnt(0).X = sx + Me.Bs(i)
                    Sw2.Pnt(0).Y = sy
                    Sw2.Pnt(0).Z = PlaceP.Z + Me.Bp

                    Sw2.Pnt(1).X = Sw2.Pnt(0).X
                    Sw2.Pnt(1).Y = Sw2.Pnt(0).Y + Me.Hn
                    Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(2).X = Sw2.Pnt(0).X - Me.Hn
                    Sw2.Pnt(2).Y = Sw2.Pnt(0).Y
                    Sw2.Pnt(2).Z = Sw2.Pnt(0).Z
                    If i = Me.nB - 1 And p = 0 Then
                        Sw2.length = Hn2 + Me.HmKL
                    Else
                        Sw2.length = Hn2
                    End If

                    Sw2.hk = Houkou.xy_z
                    Sw2.LayerNo = SaveLayerNo
                    Sw2.cR = -1
                    Sw2.cG = -1
                    Sw2.cB = -1
                    Sw2.cA = -1
                    Plt.Item.Add(Sw2)

                    '■　背面・右面隅
                    Sw3 = New CSwept34
                    Sw3.nPnt = 3
                    Sw3.Pnt(0).X = sx + Me.Bs(i)
                    Sw3.Pnt(0).Y = sy + Me.Ls(p)
                    Sw3.Pnt(0).Z = PlaceP.Z + Me.Bp

                    Sw3.Pnt(1).X = Sw3.Pnt(0).X - Me.Hn
                    Sw3.Pnt(1).Y = Sw3.Pnt(0).Y
                    Sw3.Pnt(1).Z = Sw3.Pnt(0).Z

                    Sw3.Pnt(2).X = Sw3.Pnt(0).X
                    Sw3.Pnt(2).Y = Sw3.Pnt(0).Y - Me.Hn
                    Sw3.Pnt(2).Z = Sw3.Pnt(0).Z
                    If i = Me.nB - 1 And p = Me.nL - 1 Then
                        Sw3.length = Hn2 + Me.HmKL
                    Else
                        Sw3.length = Hn2
                    End If

                    Sw3.hk = Houkou.xy_z
                    Sw3.LayerNo = SaveLayerNo
                    Sw3.cR = -1
                    Sw3.cG = -1
                    Sw3.cB = -1
                    Sw3.cA = -1
                    Plt.Item.Add(Sw3)

                    '■　右面・前面隅
                    Sw4 = New CSwept34
                    Sw4.nPnt = 3
                    Sw4.Pnt(0).X = sx
                    Sw4.Pnt(0).Y = sy + Me.Ls(p)
                    Sw4.Pnt(0).Z = PlaceP.Z + Me.Bp

                    Sw4.Pnt(1).X = Sw4.Pnt(0).X
                    Sw4.Pnt(1).Y = Sw4.Pnt(0).Y - Me.Hn
                    Sw4.Pnt(1).Z = Sw4.Pnt(0).Z

                    Sw4.Pnt(2).X = Sw4.Pnt(0).X + Me.Hn
                    Sw4.Pnt(2).Y = Sw4.Pnt(0).Y
                    Sw4.Pnt(2).Z = Sw4.Pnt(0).Z
                    If i = 0 And p = Me.nL - 1 Then
                        Sw4.length = Hn2 + Me.HmKL
                    Else
                        Sw4.length = Hn2
                    End If

                    Sw4.hk = Houkou.xy_z
                    Sw4.LayerNo = SaveLayerNo
                    Sw4.cR = -1
                    Sw4.cG = -1
                    Sw4.cB = -1
                    Sw4.cA = -1
                    Plt.Item.Add(Sw4)

                    '■　□　ピラミッド作成
                    If Me.Bp > 0.0001 Then
                        SaveLayerNo = SaveLayNo(8)
                        '■　基本　前面・左面隅水平ハンチ
                        Sw1 = New CSwept34
                        Sw1.nPnt = 3
                        Sw1.Pnt(0).X = sx + Me.Hn
                        Sw1.Pnt(0).Y = sy
                        Sw1.Pnt(0).Z = PlaceP.Z + Me.Bp

                        Sw1.Pnt(1).X = Sw1.Pnt(0).X
                        Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
                        Sw1.Pnt(1).Z = Sw1.Pnt(0).Z + Me.Hn

                        Sw1.Pnt(2).X = Sw1.Pnt(0).X
                        Sw1.Pnt(2).Y = Sw1.Pnt(0).Y + Me.Hn
                        Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                        ' The haunch starts Hn in from the cell's low-X corner and runs
                        ' Bs(i)-2*Hn, leaving room for a pyramid at each end. For example, Bs=3
                        ' and Hn=0.3 give 2.4.
                        Sw1.length = Me.Bs(i) - (Me.Hn * 2.0R)
                        Sw1.hk = Houkou.yz_x
                        Sw1.LayerNo = SaveLayerNo
                        Sw1.cR = -1
                        Sw1.cG = -1
                        Sw1.cB = -1
                        Sw1.cA = -1
                        Plt.Item.Add(Sw1)

                        '■　上面・背面隅水平ハンチ
                        Sw2 = New CSwept34
                        Sw2.nPnt = 3
                        Sw2.Pnt(0).X = sx + Me.Bs(i)
                        Sw2.Pnt(0).Y = sy + Me.Hn
                        Sw2.Pnt(0).Z = PlaceP.Z + Me.Bp

                        Sw2.Pnt(1).X = Sw2.Pnt(0).X
                        Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                        Sw2.Pnt(1).Z = Sw2.Pnt(0).Z + Me.Hn

                        Sw2.Pnt(2).X = Sw2.Pnt(0).X - Me.Hn
                        Sw2.Pnt(2).Y = Sw2.Pnt(0).Y
                        Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                        Sw2.length = Me.Ls(p) - (Me.Hn * 2.0R)
                        Sw2.hk = Houkou.xz_y
                        Sw2.LayerNo = SaveLayerNo
                        Sw2.cR = -1
                        Sw2.cG = -1
                        Sw2.cB = -1
                        Sw2.cA = -1
                        Plt.Item.Add(Sw2)

                        '■　背面・右面隅水平ハンチ
                        Sw3 = New CSwept34
                        Sw3.nPnt = 3
                        Sw3.Pnt(0).X = sx + Me.Bs(i) - Me.Hn
                        Sw3.Pnt(0).Y = sy + Me.Ls(p)
                        Sw3.Pnt(0).Z = PlaceP.Z + Me.Bp

                        Sw3.Pnt(1).X = Sw3.Pnt(0).X
                        Sw3.Pnt(1).Y = Sw3.Pnt(0).Y - Me.Hn
                        Sw3.Pnt(1).Z = Sw3.Pnt(0).Z

                        Sw3.Pnt(2).X = Sw3.Pnt(0).X
                        Sw3.Pnt(2).Y = Sw3.Pnt(0).Y
                        Sw3.Pnt(2).Z = Sw3.Pnt(0).Z + Me.Hn

                        ' This piece starts Hn short of the far end with a negated length, so its
                        ' magnitude is the same span Bs(i)-2*Hn as the opposite side's.
                        Sw3.length = -(Me.Bs(i) - (Me.Hn * 2.0R))
                        Sw3.hk = Houkou.yz_x
                        Sw3.LayerNo = SaveLayerNo
                        Sw3.cR = -1
                        Sw3.cG = -1
                        Sw3.cB = -1
                        Sw3.cA = -1
                        Plt.Item.Add(Sw3)

                        '■　右面・前面隅水平ハンチ
                        Sw4 = New CSwept34
                        Sw4.nPnt = 3
                        Sw4.Pnt(0).X = sx
                        Sw4.Pnt(0).Y = sy + Me.Ls(p) - Me.Hn
                        Sw4.Pnt(0).Z = PlaceP.Z + Me.Bp

                        Sw4.Pnt(1).X = Sw4.Pnt(0).X + Me.Hn
                        Sw4.Pnt(1).Y = Sw4.Pnt(0).Y
                        Sw4.Pnt(1).Z = Sw4.Pnt(0).Z

                        Sw4.Pnt(2).X = Sw4.Pnt(0).X
                        Sw4.Pnt(2).Y = Sw4.Pnt(0).Y
                        Sw4.Pnt(2).Z = Sw4.Pnt(0).Z + Me.Hn

                        Sw4.length = -(Me.Ls(p) - (Me.Hn * 2.0R))
                        Sw4.hk = Houkou.xz_y
                        Sw4.LayerNo = SaveLayerNo
                        Sw4.cR = -1
                        Sw4.cG = -1
                        Sw4.cB = -1
                        Sw4.cA = -1
                        Plt.Item.Add(Sw4)

                        ' Corner pyramids, each with five points inside an Hn cube at a cell
                        ' corner, on layer slot 9.
                        SaveLayerNo = SaveLayNo(9)
                        '■　□　ピラミッド作成
                        Dim Pyda As New CPyramid4

                        '■　基本　前面・左面隅ピラミッド
                        Pyda.Pnt(0).X = sx
                        Pyda.Pnt(0).Y = sy + Me.Hn
                        Pyda.Pnt(0).Z = PlaceP.Z + Me.Bp + Me.Hn

                        Pyda.Pnt(1).X = Pyda.Pnt(0).X
                        Pyda.Pnt(1).Y = Pyda.Pnt(0).Y
                        Pyda.Pnt(1).Z = Pyda.Pnt(0).Z - Me.Hn

                        Pyda.Pnt(2).X = Pyda.Pnt(0).X + Me.Hn
                        Pyda.Pnt(2).Y = Pyda.Pnt(0).Y - Me.Hn
                        Pyda.Pnt(2).Z = Pyda.Pnt(1).Z

                        Pyda.Pnt(3).X = Pyda.Pnt(2).X
                        Pyda.Pnt(3).Y = Pyda.Pnt(2).Y
                        Pyda.Pnt(3).Z = Pyda.Pnt(0).Z

                        Pyda.Pnt(4).X = Pyda.Pnt(2).X
                        Pyda.Pnt(4).Y = Pyda.Pnt(0).Y
                        Pyda.Pnt(4).Z = Pyda.Pnt(1).Z

                        Pyda.LayerNo = SaveLayerNo
                        Pyda.cR = -1
                        Pyda.cG = -1
                        Pyda.cB = -1
                        Pyda.cA = -1
                        Plt.Item.Add(Pyda)

                        '■　上面・背面隅ピラミッド
                        Dim Pydb As New CPyramid4

                        Pydb.Pnt(0).X = sx + Me.Bs(i) - Me.Hn
                        Pydb.Pnt(0).Y = sy
                        Pydb.Pnt(0).Z = PlaceP.Z + Me.Bp + Me.Hn

                        Pydb.Pnt(1).X = Pydb.Pnt(0).X
                        Pydb.Pnt(1).Y = Pydb.Pnt(0).Y
                        Pydb.Pnt(1).Z = Pydb.Pnt(0).Z - Me.Hn

                        Pydb.Pnt(2).X = Pydb.Pnt(0).X + Me.Hn
                        Pydb.Pnt(2).Y = Pydb.Pnt(0).Y + Me.Hn
                        Pydb.Pnt(2).Z = Pydb.Pnt(1).Z

                        Pydb.Pnt(3).X = Pydb.Pnt(2).X
                        Pydb.Pnt(3).Y = Pydb.Pnt(2).Y
                        Pydb.Pnt(3).Z = Pydb.Pnt(0).Z

                        Pydb.Pnt(4).X = Pydb.Pnt(0).X
                        Pydb.Pnt(4).Y = Pydb.Pnt(2).Y
                        Pydb.Pnt(4).Z = Pydb.Pnt(1).Z
                        Pydb.LayerNo = SaveLayerNo
                        Pydb.cR = -1
                        Pydb.cG = -1
                        Pydb.cB = -1
                        Pydb.cA = -1
                        Plt.Item.Add(Pydb)

                        '■　背面・右面隅ピラミッド
                        Dim Pydc As New CPyramid4

                        Pydc.Pnt(0).X = sx + Me.Bs(i)
                        Pydc.Pnt(0).Y = sy + Me.Ls(p) - Me.Hn
                        Pydc.Pnt(0).Z = PlaceP.Z + Me.Bp + Me.Hn

                        Pydc.Pnt(1).X = Pydc.Pnt(0).X
                        Pydc.Pnt(1).Y = Pydc.Pnt(0).Y
                        Pydc.Pnt(1).Z = Pydc.Pnt(0).Z - Me.Hn

                        Pydc.Pnt(2).X = Pydc.Pnt(0).X - Me.Hn
                        Pydc.Pnt(2).Y = Pydc.Pnt(0).Y + Me.Hn
                        Pydc.Pnt(2).Z = Pydc.Pnt(1).Z

                        Pydc.Pnt(3).X = Pydc.Pnt(2).X
                        Pydc.Pnt(3).Y = Pydc.Pnt(2).Y
                        Pydc.Pnt(3).Z = Pydc.Pnt(0).Z

                        Pydc.Pnt(4).X = Pydc.Pnt(2).X
                        Pydc.Pnt(4).Y = Pydc.Pnt(1).Y
                        Pydc.Pnt(4).Z = Pydc.Pnt(1).Z
                        Pydc.LayerNo = SaveLayerNo
                        Pydc.cR = -1
                        Pydc.cG = -1
                        Pydc.cB = -1
                        Pydc.cA = 1
                        Plt.Item.Add(Pydc)

                        '■　右面・前面隅ピラミッド
                        Dim Pydd As New CPyramid4

                        Pydd.Pnt(0).X = sx + Me.Hn
                        Pydd.Pnt(0).Y = sy + Me.Ls(p)
                        Pydd.Pnt(0).Z = PlaceP.Z + Me.Bp + Me.Hn

                        Pydd.Pnt(1).X = Pydd.Pnt(0).X
                        Pydd.Pnt(1).Y = Pydd.Pnt(0).Y
                        Pydd.Pnt(1).Z = Pydd.Pnt(0).Z - Me.Hn

                        Pydd.Pnt(2).X = Pydd.Pnt(0).X - Me.Hn
                        Pydd.Pnt(2).Y = Pydd.Pnt(0).Y - Me.Hn
                        Pydd.Pnt(2).Z = Pydd.Pnt(1).Z

                        Pydd.Pnt(3).X = Pydd.Pnt(2).X
                        Pydd.Pnt(3).Y = Pydd.Pnt(2).Y
                        Pydd.Pnt(3).Z = Pydd.Pnt(0).Z

                        Pydd.Pnt(4).X = Pydd.Pnt(0).X
                        Pydd.Pnt(4).Y = Pydd.Pnt(2).Y
                        Pydd.Pnt(4).Z = Pydd.Pnt(1).Z
                        Pydd.LayerNo = SaveLayerNo
                        Pydd.cR = -1
                        Pydd.cG = -1
                        Pydd.cB = -1
                        Pydd.cA = -1
                        Plt.Item.Add(Pydd)

                    End If
                    sy = sy + Me.Ls(p) + Me.Kb
                Next
                sx = sx + Me.Bs(i) + Me.Kl
            Next
        End If


        '■　フーチング 
        SaveLayerNo = SaveLayNo(10)
        ' Front footing strip: an Fb by Fh rectangle in the XZ plane at PlaceP, swept L along Y,
        ' plus a triangle on top of it.
        If Me.FTp = 1 Or Me.FTp = 3 Or Me.FTp = 2 Or Me.FTp = 4 Then '三角の部分

            '■　基本

            ''''ポケット　基本位置を左前隅とする
            Dim Sw1 As CSwept34
            Sw1 = New CSwept34
            Sw1.nPnt = 4
            Sw1.Pnt(0).X = PlaceP.X
            Sw1.Pnt(0).Y = PlaceP.Y
            Sw1.Pnt(0).Z = PlaceP.Z

            Sw1.Pnt(1).X = Sw1.Pnt(0).X + Me.Fb
            Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
            Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

            Sw1.Pnt(2).X = Sw1.Pnt(1).X
            Sw1.Pnt(2).Y = Sw1.Pnt(0).Y
            Sw1.Pnt(2).Z = Sw1.Pnt(0).Z + Me.Fh

            Sw1.Pnt(3).X = Sw1.Pnt(0).X
            Sw1.Pnt(3).Y = Sw1.Pnt(0).Y
            Sw1.Pnt(3).Z = Sw1.Pnt(2).Z

            ' Swept along Y by L, so the strip runs the caisson's full length.
            Sw1.length = Me.L
            Sw1.hk = Houkou.xz_y
            Sw1.LayerNo = SaveLayerNo
            Sw1.cR = -1
            Sw1.cG = -1
            Sw1.cB = -1
            Sw1.cA = -1

            Plt.Item.Add(Sw1)

            Dim Py1 As New CSwept34
            Py1.nPnt = 3
            ' Types 1 and 3 put an Fs by Fs right triangle against the body face at X=PlaceP.X+Fb.
            ' Types 2 and 4 slope across the whole strip, from Fs high at the body face down to
            ' the strip's outer edge.
            If Me.FTp = 1 Or Me.FTp = 3 Then
                Py1.Pnt(0).X = PlaceP.X + Me.Fb - Me.Fs
                Py1.Pnt(0).Y = PlaceP.Y
                Py1.Pnt(0).Z = PlaceP.Z + Me.Fh

                Py1.Pnt(1).X = Py1.Pnt(0).X + Me.Fs
                Py1.Pnt(1).Y = Py1.Pnt(0).Y
                Py1.Pnt(1).Z = Py1.Pnt(0).Z

                Py1.Pnt(2).X = Py1.Pnt(1).X
                Py1.Pnt(2).Y = Py1.Pnt(0).Y
                Py1.Pnt(2).Z = Py1.Pnt(0).Z + Me.Fs

            Else
                Py1.Pnt(0).X = PlaceP.X
                Py1.Pnt(0).Y = PlaceP.Y
                Py1.Pnt(0).Z = PlaceP.Z + Me.Fh

                Py1.Pnt(1).X = Py1.Pnt(0).X + Me.Fb
                Py1.Pnt(1).Y = Py1.Pnt(0).Y
                Py1.Pnt(1).Z = Py1.Pnt(0).Z

                Py1.Pnt(2).X = Py1.Pnt(1).X
                Py1.Pnt(2).Y = Py1.Pnt(0).Y
                Py1.Pnt(2).Z = Py1.Pnt(0).Z + Me.Fs

            End If

            Py1.length = Me.L
            Py1.hk = Houkou.xz_y
            Py1.LayerNo = SaveLayerNo
            Py1.cR = -1
            Py1.cG = -1
            Py1.cB = -1
            Py1.cA = -1

            Plt.Item.Add(Py1)

        End If

        '背面部分 フーチング 
        If Me.FTp = 1 Or Me.FTp = 6 Or Me.FTp = 2 Or Me.FTp = 7 Then '三角の部分

            Dim Sw2 As CSwept34
            Sw2 = New CSwept34
            Sw2.nPnt = 4
            Sw2.Pnt(0).X = baseX + Me.B
            Sw2.Pnt(0).Y = PlaceP.Y
            Sw2.Pnt(0).Z = PlaceP.Z

            Sw2.Pnt(1).X = Sw2.Pnt(0).X + Me.Fb
            Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
            Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

            Sw2.Pnt(2).X = Sw2.Pnt(1).X
            Sw2.Pnt(2).Y = Sw2.Pnt(0).Y
            Sw2.Pnt(2).Z = Sw2.Pnt(0).Z + Me.Fh

            Sw2.Pnt(3).X = Sw2.Pnt(0).X
            Sw2.Pnt(3).Y = Sw2.Pnt(0).Y
            Sw2.Pnt(3).Z = Sw2.Pnt(2).Z
            Sw2.length = Me.L
            Sw2.hk = Houkou.xz_y
            Sw2.LayerNo = SaveLayerNo
            Sw2.cR = -1
            Sw2.cG = -1
            Sw2.cB = -1
            Sw2.cA = -1

            Plt.Item.Add(Sw2)

            '''''        '■　２　立面　三角　角材以外
            Dim Py2 As New CSwept34

            Py2.nPnt = 3
            ' Types 1 and 6 put an Fs by Fs triangle against the body face. Types 2 and 7 slope
            ' across the full Fb width, highest at the body face.
            If Me.FTp = 1 Or Me.FTp = 6 Then
                Py2.Pnt(0).X = baseX + Me.B
                Py2.Pnt(0).Y = PlaceP.Y
                Py2.Pnt(0).Z = PlaceP.Z + Me.Fh

                Py2.Pnt(1).X = Py2.Pnt(0).X + Me.Fs
                Py2.Pnt(1).Y = Py2.Pnt(0).Y
                Py2.Pnt(1).Z = Py2.Pnt(0).Z

                Py2.Pnt(2).X = Py2.Pnt(0).X
                Py2.Pnt(2).Y = Py2.Pnt(0).Y
                Py2.Pnt(2).Z = Py2.Pnt(0).Z + Me.Fs
            Else
                Py2.Pnt(0).X = baseX + Me.B
                Py2.Pnt(0).Y = PlaceP.Y
                Py2.Pnt(0).Z = PlaceP.Z + Me.Fh

                Py2.Pnt(1).X = Py2.Pnt(0).X + Me.Fb
                Py2.Pnt(1).Y = Py2.Pnt(0).Y
                Py2.Pnt(1).Z = Py2.Pnt(0).Z

                Py2.Pnt(2).X = Py2.Pnt(0).X
                Py2.Pnt(2).Y = Py2.Pnt(0).Y
                Py2.Pnt(2).Z = Py2.Pnt(0).Z + Me.Fs
            End If
            Py2.length = Me.L
            Py2.hk = Houkou.xz_y
            Py2.LayerNo = SaveLayerNo
            Py2.cR = -1
            Py2.cG = -1
            Py2.cB = -1
            Py2.cA = -1
            Plt.Item.Add(Py2)

        End If

        '''''■　上床版
        If Me.Up > 0.0001 Then
            Dim Sw1, Sw2, Sw3, Sw4 As CSwept34
            Dim Pya, Pyb, Pyc, Pyd As CPyramid4

            sx = baseX + Me.Sf
            For i = 0 To Me.nB - 1
                sy = PlaceP.Y + Me.Sr

                For p = 0 To Me.nL - 1
                    '■　上床版 　円筒作成 

                    SaveLayerNo = SaveLayNo(11)
                    Sw1 = New CSwept34
                    Sw1.nPnt = 4
                    Sw1.Pnt(0).X = sx
                    Sw1.Pnt(0).Y = sy
                    ' Underside at PlaceP.Z+H-Up, swept Up upward to the wall top.
                    Sw1.Pnt(0).Z = PlaceP.Z + Me.H - Me.Up

                    Sw1.Pnt(1).X = Sw1.Pnt(0).X + Me.Bs(i)
                    Sw1.Pnt(1).Y = Sw1.Pnt(0).Y
                    Sw1.Pnt(1).Z = Sw1.Pnt(0).Z
                    Sw1.Pnt(2).X = Sw1.Pnt(1).X
                    Sw1.Pnt(2).Y = Sw1.Pnt(0).Y + Me.Ls(p)
                    Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(3).X = Sw1.Pnt(0).X
                    Sw1.Pnt(3).Y = Sw1.Pnt(2).Y
                    Sw1.Pnt(3).Z = Sw1.Pnt(0).Z

                    Sw1.length = Me.Up
                    Sw1.hk = Houkou.xy_z
                    Sw1.LayerNo = SaveLayerNo
                    Sw1.cR = -1
                    Sw1.cG = -1
                    Sw1.cB = -1
                    Sw1.cA = -1
                    Plt.Item.Add(Sw1)

                    '''''■　上床版　ピラミッド作成
                    SaveLayerNo = SaveLayNo(12)

                    '■　基本　前面・左面隅水平ハンチ
                    Sw1 = New CSwept34
                    ' The top-slab haunches mirror the bottom ones: each triangle hangs Hn below
                    ' the slab's underside instead of rising from the base slab.
                    Sw1.nPnt = 3
                    Sw1.Pnt(0).X = sx + Me.Hn
                    Sw1.Pnt(0).Y = sy
                    Sw1.Pnt(0).Z = PlaceP.Z + Me.H - Me.Up

                    Sw1.Pnt(1).X = Sw1.Pnt(0).X
                    Sw1.Pnt(1).Y = Sw1.Pnt(0).Y + Me.Hn
                    Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(2).X = Sw1.Pnt(0).X
                    Sw1.Pnt(2).Y = Sw1.Pnt(0).Y
                    Sw1.Pnt(2).Z = Sw1.Pnt(0).Z - Me.Hn

                    Sw1.length = Me.Bs(i) - (Me.Hn * 2.0R)
                    Sw1.hk = Houkou.yz_x
                    Sw1.LayerNo = SaveLayerNo
                    Sw1.cR = -1
                    Sw1.cG = -1
                    Sw1.cB = -1
                    Sw1.cA = -1
                    Plt.Item.Add(Sw1)

                    '■　上面・背面隅水平ハンチ
                    Sw2 = New CSwept34
                    Sw2.nPnt = 3
                    Sw2.Pnt(0).X = sx + Me.Bs(i)
                    Sw2.Pnt(0).Y = sy + Me.Hn
                    Sw2.Pnt(0).Z = PlaceP.Z + Me.H - Me.Up

                    Sw2.Pnt(1).X = Sw2.Pnt(0).X - Me.Hn
                    Sw2.Pnt(1).Y = Sw2.Pnt(0).Y
                    Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(2).X = Sw2.Pnt(0).X
                    Sw2.Pnt(2).Y = Sw2.Pnt(0).Y
                    Sw2.Pnt(2).Z = Sw2.Pnt(0).Z - Me.Hn

                    Sw2.length = Me.Ls(p) - (Me.Hn * 2.0R)
                    Sw2.hk = Houkou.xz_y
                    Sw2.LayerNo = SaveLayerNo
                    Sw2.cR = -1
                    Sw2.cG = -1
                    Sw2.cB = -1
                    Sw2.cA = -1
                    Plt.Item.Add(Sw2)

                    '■　背面・右面隅水平ハンチ
                    Sw3 = New CSwept34
                    Sw3.nPnt = 3
                    Sw3.Pnt(0).X = sx + Me.Bs(i) - Me.Hn
                    Sw3.Pnt(0).Y = sy + Me.Ls(p)
                    Sw3.Pnt(0).Z = PlaceP.Z + Me.H - Me.Up

                    Sw3.Pnt(1).X = Sw3.Pnt(0).X
                    Sw3.Pnt(1).Y = Sw3.Pnt(0).Y
                    Sw3.Pnt(1).Z = Sw3.Pnt(0).Z - Me.Hn

                    Sw3.Pnt(2).X = Sw3.Pnt(0).X
                    Sw3.Pnt(2).Y = Sw3.Pnt(0).Y - Me.Hn
                    Sw3.Pnt(2).Z = Sw3.Pnt(0).Z

                    Sw3.length = -(Me.Bs(i) - (Me.Hn * 2.0R))
                    Sw3.hk = Houkou.yz_x
                    Sw3.LayerNo = SaveLayerNo
                    Sw3.cR = -1
                    Sw3.cG = -1
                    Sw3.cB = -1
                    Sw3.cA = -1
                    Plt.Item.Add(Sw3)

                    '■　右面・前面隅水平ハンチ
                    Sw4 = New CSwept34
                    Sw4.nPnt = 3
                    Sw4.Pnt(0).X = sx
                    Sw4.Pnt(0).Y = sy + Me.Ls(p) - Me.Hn
                    Sw4.Pnt(0).Z = PlaceP.Z + Me.H - Me.Up

                    Sw4.Pnt(1).X = Sw4.Pnt(0).X
                    Sw4.Pnt(1).Y = Sw4.Pnt(0).Y
                    Sw4.Pnt(1).Z = Sw4.Pnt(0).Z - Me.Hn

                    Sw4.Pnt(2).X = Sw4.Pnt(0).X + Me.Hn
                    Sw4.Pnt(2).Y = Sw4.Pnt(0).Y
                    Sw4.Pnt(2).Z = Sw4.Pnt(0).Z

                    Sw4.length = -(Me.Ls(p) - (Me.Hn * 2.0R))
                    Sw4.hk = Houkou.xz_y
                    Sw4.LayerNo = SaveLayerNo
                    Sw4.cR = -1
                    Sw4.cG = -1
                    Sw4.cB = -1
                    Sw4.cA = -1
                    Plt.Item.Add(Sw4)

                    ' Pyramids for the top slab's corners, on layer slot 13.
                    SaveLayerNo = SaveLayNo(13)

                    '■　上床版　隅角ハンチ　ピラミッド作成
                    '■　基本　前面・左面隅ピラミッド
                    Pya = New CPyramid4
                    Pya.Pnt(0).X = sx
                    Pya.Pnt(0).Y = sy + Me.Hn
                    Pya.Pnt(0).Z = PlaceP.Z + Me.H - Me.Up

                    Pya.Pnt(1).X = Pya.Pnt(0).X
                    Pya.Pnt(1).Y = Pya.Pnt(0).Y
                    Pya.Pnt(1).Z = Pya.Pnt(0).Z - Me.Hn

                    Pya.Pnt(2).X = Pya.Pnt(0).X + Me.Hn
                    Pya.Pnt(2).Y = Pya.Pnt(0).Y - Me.Hn
                    Pya.Pnt(2).Z = Pya.Pnt(1).Z

                    Pya.Pnt(3).X = Pya.Pnt(2).X
                    Pya.Pnt(3).Y = Pya.Pnt(2).Y
                    Pya.Pnt(3).Z = Pya.Pnt(0).Z

                    Pya.Pnt(4).X = Pya.Pnt(2).X
                    Pya.Pnt(4).Y = Pya.Pnt(0).Y
                    Pya.Pnt(4).Z = Pya.Pnt(0).Z
                    'ハンチ型枠レイヤー名
                    Pya.LayerNo = SaveLayerNo
                    Pya.cR = -1
                    Pya.cG = -1
                    Pya.cB = -1
                    Pya.cA = -1
                    Plt.Item.Add(Pya)

                    '■　上面・背面隅ピラミッド
                    Pyb = New CPyramid4
                    Pyb.Pnt(0).X = sx + Me.Bs(i) - Me.Hn
                    Pyb.Pnt(0).Y = sy
                    Pyb.Pnt(0).Z = PlaceP.Z + H - Me.Up

                    Pyb.Pnt(1).X = Pyb.Pnt(0).X
                    Pyb.Pnt(1).Y = Pyb.Pnt(0).Y
                    Pyb.Pnt(1).Z = Pyb.Pnt(0).Z - Me.Hn

                    Pyb.Pnt(2).X = Pyb.Pnt(0).X + Me.Hn
                    Pyb.Pnt(2).Y = Pyb.Pnt(0).Y + Me.Hn
                    Pyb.Pnt(2).Z = Pyb.Pnt(1).Z

                    Pyb.Pnt(3).X = Pyb.Pnt(2).X
                    Pyb.Pnt(3).Y = Pyb.Pnt(2).Y
                    Pyb.Pnt(3).Z = Pyb.Pnt(0).Z

                    Pyb.Pnt(4).X = Pyb.Pnt(0).X
                    Pyb.Pnt(4).Y = Pyb.Pnt(2).Y
                    Pyb.Pnt(4).Z = Pyb.Pnt(0).Z
                    Pyb.LayerNo = SaveLayerNo
                    Pyb.cR = -1
                    Pyb.cG = -1
                    Pyb.cB = -1
                    Pyb.cA = -1
                    Plt.Item.Add(Pyb)

                    '■　背面・右面隅ピラミッド
                    Pyc = New CPyramid4
                    Pyc.Pnt(0).X = sx + Me.Bs(i)
                    Pyc.Pnt(0).Y = sy + Me.Ls(p) - Me.Hn
                    Pyc.Pnt(0).Z = PlaceP.Z + H - Me.Up

                    Pyc.Pnt(1).X = Pyc.Pnt(0).X
                    Pyc.Pnt(1).Y = Pyc.Pnt(0).Y
                    Pyc.Pnt(1).Z = Pyc.Pnt(0).Z - Me.Hn

                    Pyc.Pnt(2).X = Pyc.Pnt(0).X - Me.Hn
                    Pyc.Pnt(2).Y = Pyc.Pnt(0).Y + Me.Hn
                    Pyc.Pnt(2).Z = Pyc.Pnt(1).Z

                    Pyc.Pnt(3).X = Pyc.Pnt(2).X
                    Pyc.Pnt(3).Y = Pyc.Pnt(2).Y
                    Pyc.Pnt(3).Z = Pyc.Pnt(0).Z

                    Pyc.Pnt(4).X = Pyc.Pnt(2).X
                    Pyc.Pnt(4).Y = Pyc.Pnt(1).Y
                    Pyc.Pnt(4).Z = Pyc.Pnt(0).Z
                    Pyc.LayerNo = SaveLayerNo
                    Pyc.cR = -1
                    Pyc.cG = -1
                    Pyc.cB = -1
                    Pyc.cA = -1
                    Plt.Item.Add(Pyc)

                    '■　右面・前面隅ピラミッド
                    Pyd = New CPyramid4
                    Pyd.Pnt(0).X = sx + Me.Hn
                    Pyd.Pnt(0).Y = sy + Me.Ls(p)
                    Pyd.Pnt(0).Z = PlaceP.Z + H - Me.Up

                    Pyd.Pnt(1).X = Pyd.Pnt(0).X
                    Pyd.Pnt(1).Y = Pyd.Pnt(0).Y
                    Pyd.Pnt(1).Z = Pyd.Pnt(0).Z - Me.Hn

                    Pyd.Pnt(2).X = Pyd.Pnt(0).X - Me.Hn
                    Pyd.Pnt(2).Y = Pyd.Pnt(0).Y - Me.Hn
                    Pyd.Pnt(2).Z = Pyd.Pnt(1).Z

                    Pyd.Pnt(3).X = Pyd.Pnt(2).X
                    Pyd.Pnt(3).Y = Pyd.Pnt(2).Y
                    Pyd.Pnt(3).Z = Pyd.Pnt(0).Z

                    Pyd.Pnt(4).X = Pyd.Pnt(0).X
                    Pyd.Pnt(4).Y = Pyd.Pnt(2).Y
                    Pyd.Pnt(4).Z = Pyd.Pnt(0).Z
                    Pyd.LayerNo = SaveLayerNo
                    Pyd.cR = -1
                    Pyd.cG = -1
                    Pyd.cB = -1
                    Pyd.cA = -1
                    Plt.Item.Add(Pyd)

                    sy = sy + Me.Ls(p) + Me.Kb
                Next
                sx = sx + Me.Bs(i) + Me.Kl
            Next
        End If

        SaveLayerNo = SaveLayNo(14)

        '' 最初に隅角部を作成
        Dim csx(3) As Double
        Dim csy(3) As Double
        Dim csz(3) As Double
        ' The three rows passed to the corner and band routines, rebuilt for every cell.
        Dim pnt As New List(Of Kakufuku)


        ' The four opening lists around the current cell, in the same side order as the csx
        ' indices.
        Dim kbp As New List(Of List(Of Kaikoubu))

        ' Data for the grid's four corner cells, used by the outline call after the loop. Index 0
        ' is low-X low-Y, 1 high-X low-Y, 2 high-X high-Y, and 3 low-X high-Y.
        Dim sv As New List(Of OpenTK.Vector3d)
        Dim ssx As New List(Of Double)
        Dim ssy As New List(Of Double)
        Dim spnt As New List(Of List(Of Kakufuku))

        For i = 0 To 3
            sv.Add(New OpenTK.Vector3d)
            ssx.Add(0.0R)
            ssy.Add(0.0R)
            spnt.Add(New List(Of Kakufuku))
        Next

        ' Ensures NakaAki(p) exists for each X cell read below.
        For p = 0 To Me.nB - 1
            Me.NakaAki.Add(0.0R)
        Next


        sx = baseX + Me.Sf


        ' Here p runs over X cells and i over Y cells, the reverse of the letters used in the
        ' haunch loops.
        For p = 0 To Me.nB - 1
            ' A single X cell is bounded by the front and back walls. Otherwise the first cell has
            ' the front wall and a partition, the last a partition and the back wall, and middle
            ' cells partitions on both sides.
            If Me.nB = 1 Then
                csx(0) = Me.KfHm(0).Sf
                csx(2) = Me.KfHm(0).Sb
                csy(0) = Me.KfHm(1).Sf
                csy(2) = Me.KfHm(1).Sb
                csz(0) = Me.KfHm(2).Sf
                csz(2) = Me.KfHm(2).Sb
            Else
                If p = 0 Then
                    csx(0) = Me.KfHm(0).Sf
                    csx(2) = Me.KfHm(0).Kl
                    csy(0) = Me.KfHm(1).Sf
                    csy(2) = Me.KfHm(1).Kl
                    csz(0) = Me.KfHm(2).Sf
                    csz(2) = Me.KfHm(2).Kl
                ElseIf p = Me.nB - 1 Then
                    csx(0) = Me.KfHm(0).Kl
                    csx(2) = Me.KfHm(0).Sb
                    csy(0) = Me.KfHm(1).Kl
                    csy(2) = Me.KfHm(1).Sb
                    csz(0) = Me.KfHm(2).Kl
                    csz(2) = Me.KfHm(2).Sb
                Else
                    csx(0) = Me.KfHm(0).Kl
                    csx(2) = Me.KfHm(0).Kl
                    csy(0) = Me.KfHm(1).Kl
                    csy(2) = Me.KfHm(1).Kl
                    csz(0) = Me.KfHm(2).Kl
                    csz(2) = Me.KfHm(2).Kl
                End If
            End If

            sy = PlaceP.Y + Me.Sr

            For i = 0 To Me.nL - 1

                ' The same choice along Y: right wall at the low side, left wall at the high side,
                ' and Kb partitions between.
                If Me.nL = 1 Then
                    csx(1) = Me.KfHm(0).Sr
                    csx(3) = Me.KfHm(0).Sl
                    csy(1) = Me.KfHm(1).Sr
                    csy(3) = Me.KfHm(1).Sl
                    csz(1) = Me.KfHm(2).Sr
                    csz(3) = Me.KfHm(2).Sl
                Else
                    If i = 0 Then
                        csx(1) = Me.KfHm(0).Sr
                        csx(3) = Me.KfHm(0).Kb
                        csy(1) = Me.KfHm(1).Sr
                        csy(3) = Me.KfHm(1).Kb
                        csz(1) = Me.KfHm(2).Sr
                        csz(3) = Me.KfHm(2).Kb
                    ElseIf i = Me.nL - 1 Then
                        csx(1) = Me.KfHm(0).Kb
                        csx(3) = Me.KfHm(0).Sl
                        csy(1) = Me.KfHm(1).Kb
                        csy(3) = Me.KfHm(1).Sl
                        csz(1) = Me.KfHm(2).Kb
                        csz(3) = Me.KfHm(2).Sl
                    Else
                        csx(1) = Me.KfHm(0).Kb
                        csx(3) = Me.KfHm(0).Kb
                        csy(1) = Me.KfHm(1).Kb
                        csy(3) = Me.KfHm(1).Kb
                        csz(1) = Me.KfHm(2).Kb
                        csz(3) = Me.KfHm(2).Kb
                    End If
                End If

                pnt.Clear()
                ' Rows 0 and 1 start at their Z above PlaceP.Z and reach PlaceP.Z+H. Row 2 is
                ' measured from the top: for example, H=10 with row Z=1 and row H=2 gives a band
                ' from PlaceP.Z+7 to PlaceP.Z+9.
                pnt.Add(New Kakufuku(csx(0), csx(1), csx(2), csx(3), Me.KfHm(0).S, PlaceP.Z + Me.KfHm(0).Z, Me.H - Me.KfHm(0).Z))
                pnt.Add(New Kakufuku(csy(0), csy(1), csy(2), csy(3), Me.KfHm(1).S, PlaceP.Z + Me.KfHm(1).Z, Me.H - Me.KfHm(1).Z))
                pnt.Add(New Kakufuku(csz(0), csz(1), csz(2), csz(3), Me.KfHm(2).S, PlaceP.Z + Me.H - Me.KfHm(2).Z - Me.KfHm(2).H, Me.KfHm(2).H))

                ' The side order matches the csx indices. X-facing sides are picked with the
                ' Y-cell index i and Y-facing sides with the X-cell index p, the same indexing the
                ' wall code uses. These lists then go to Make_KkfHtmHanti, together with the cell
                ' origin at Z 0, the cell size, Hn and the whole SaveLayNo map.
                kbp.Clear() '隔壁あり
                If Me.nB = 1 Or p = 0 Then
                    kbp.Add(Me.SlitSf(i))
                Else
                    kbp.Add(Me.SlitKl(i))
                End If

                If Me.nL = 1 Or i = 0 Then
                    kbp.Add(Me.SlitSr(p))
                Else
                    kbp.Add(Me.SlitKb(p))
                End If

                If Me.nB = 1 Or p = Me.nB - 1 Then
                    kbp.Add(Me.SlitSb(i))
                Else
                    kbp.Add(Me.SlitKl(i))
                End If

                If Me.nL = 1 Or i = Me.nL - 1 Then
                    kbp.Add(Me.SlitSl(p))
                Else
                    kbp.Add(Me.SlitKb(p))
                End If
                '角隅
                Me.Make_KkfHtmHanti(New OpenTK.Vector3d(sx, sy, 0), Me.Bs(p), Me.Ls(i), Me.Hn, pnt, kbp, Plt, SaveLayNo)

                '中柱
                Dim NakaHaba As New List(Of Double)
                ' Band thicknesses for this X cell, one per Naka entry.
                For j As Integer = 0 To Naka.Count - 1
                    NakaHaba.Add(Naka(j).SlT(p))
                Next

                ' Receives the cell origin with Z 0, PlaceP.Z as a separate argument, and the
                ' first band layer SaveLayNo(23).
                Me.Make_Nakadume_Noface(New OpenTK.Vector3d(sx, sy, 0), Me.Bs(p), Me.Ls(i), Me.Hn, PlaceP.Z, Me.Bp, Me.H, Me.HmKSw, pnt, NakaHaba, Me.NakaAki(p), Plt, SaveLayNo(23))

                '始点と終点情報
                If p = 0 And i = 0 Then
                    ' Records the corner cells. spnt keeps a reference to pnt, which is cleared
                    ' and refilled for each later cell.
                    sv(0) = New OpenTK.Vector3d(sx, sy, 0)
                    ssx(0) = Me.Bs(p)
                    ssy(0) = Me.Ls(i)
                    spnt(0) = pnt
                End If
                If p = 0 And i = Me.nL - 1 Then
                    sv(3) = New OpenTK.Vector3d(sx, sy, 0)
                    ssx(3) = Me.Bs(p)
                    ssy(3) = Me.Ls(i)
                    spnt(3) = pnt
                End If

                If p = Me.nB - 1 And i = 0 Then
                    sv(1) = New OpenTK.Vector3d(sx, sy, 0)
                    ssx(1) = Me.Bs(p)
                    ssy(1) = Me.Ls(i)
                    spnt(1) = pnt
                End If
                If p = Me.nB - 1 And i = Me.nL - 1 Then
                    sv(2) = New OpenTK.Vector3d(sx, sy, 0)
                    ssx(2) = Me.Bs(p)
                    ssy(2) = Me.Ls(i)
                    spnt(2) = pnt
                End If
                ' Moves past this Y cell and the Kb partition after it.
                sy = sy + Me.Ls(i) + Me.Kb
            Next

            ' Moves past this X cell and the Kl partition after it; sy restarts at the first Y
            ' cell for the next column.
            sx = sx + Me.Bs(p) + Me.Kl
        Next

        '中壁部
        Dim PartNakaHaba As New List(Of Double)
        ' The outline call takes its band thicknesses, and its lowering NakaAki(0), from the first
        ' X cell only.
        For j As Integer = 0 To Naka.Count - 1
            PartNakaHaba.Add(Naka(j).SlT(0))
        Next
        ' Builds the bands over the whole grid outline from the four corner cells, after all
        ' per-cell calls.
        Me.Make_Nakadume_Part_Noface(sv, ssx, ssy, Me.Hn, PlaceP.Z, Me.Bp, Me.H, Me.HmKSw, spnt, PartNakaHaba, Me.NakaAki(0), Plt, SaveLayNo(23))

    End Sub

    ''' <summary>
    ''' Builds one wall panel, wB in X by wL in Y, whose top is pntG.Z and which reaches wH below
    ''' it, leaving the openings in kb as gaps. VHsw of the first entry picks the layout: 0 places
    ''' openings side by side along the wall, 1 stacks them down its height, and other values draw
    ''' nothing. wDirect 0 runs the wall along Y, 1 along X. pntSG minus pntG shifts the openings.
    ''' </summary>
    Private Sub Make_SlitWall(ByVal pntG As OpenTK.Vector3d, ByVal wB As Double, ByVal wL As Double, ByVal wH As Double, ByVal wDirect As Integer,
                                       ByVal kb As List(Of Kaikoubu), ByVal pntSG As OpenTK.Vector3d, ByVal Plt As AsPltParts, ByVal LayNo As Integer)
        Dim sx As Double
        Dim ex As Double
        Dim sy As Double
        Dim endy As Double
        Dim wSH As Double
        Dim wSL As Double
        Dim i As Integer

        ' kb(0) is read before anything else, so kb must hold at least one entry, and its VHsw
        ' governs the whole list.
        If kb(0).VHsw = 0 Then
            If wDirect = 0 Then 'x方向
                sx = pntG.X
                ex = sx + wB
                sy = pntG.Y

                ' Each opening i gives a full-height solid Pitch long, then, over Width, a piece
                ' above the opening and one below it. Along Y with pntG.Y=0, wL=10 and openings
                ' {Pitch 2, Width 1} and {Pitch 3, Width 1}: solid 0-2, gap 2-3, solid 3-6, gap
                ' 6-7, and closing solid 7-10.
                For i = 0 To kb.Count - 1
                    If i = 0 Then
                        endy = sy + kb(i).Pitch + (pntSG.Y - pntG.Y)
                    Else
                        endy = sy + kb(i).Pitch
                    End If

                    ' Full-height solid, from pntG.Z-wH up wH to the top.
                    wSH = pntG.Z - wH
                    wSL = wH
                    Dim Sw1 As CSwept34
                    Sw1 = New CSwept34
                    Sw1.nPnt = 4
                    Sw1.Pnt(0).X = sx
                    Sw1.Pnt(0).Y = sy
                    Sw1.Pnt(0).Z = wSH

                    Sw1.Pnt(1).X = ex
                    Sw1.Pnt(1).Y = sy
                    Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(2).X = ex
                    Sw1.Pnt(2).Y = endy
                    Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(3).X = sx
                    Sw1.Pnt(3).Y = endy
                    Sw1.Pnt(3).Z = Sw1.Pnt(0).Z
                    Sw1.length = wSL
                    Sw1.hk = Houkou.xy_z
                    Sw1.LayerNo = LayNo
                    Sw1.cR = -1
                    Sw1.cG = -1
                    Sw1.cB = -1
                    Sw1.cA = 1.0R
                    Plt.Item.Add(Sw1)

                    ' Piece above the opening, from pntG.Z-Dist up to the top, so Dist is the
                    ' opening's depth below the top.
                    wSH = pntG.Z - kb(i).Dist
                    wSL = kb(i).Dist
                    Dim Sw2 As CSwept34
                    Sw2 = New CSwept34
                    Sw2.nPnt = 4
                    Sw2.Pnt(0).X = sx
                    Sw2.Pnt(0).Y = endy
                    Sw2.Pnt(0).Z = wSH

                    Sw2.Pnt(1).X = ex
                    Sw2.Pnt(1).Y = endy
                    Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(2).X = ex
                    Sw2.Pnt(2).Y = endy + kb(i).Width
                    Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(3).X = sx
                    Sw2.Pnt(3).Y = endy + kb(i).Width
                    Sw2.Pnt(3).Z = Sw2.Pnt(0).Z
                    Sw2.length = wSL
                    Sw2.hk = Houkou.xy_z
                    Sw2.LayerNo = LayNo
                    Sw2.cR = -1
                    Sw2.cG = -1
                    Sw2.cB = -1
                    Sw2.cA = 1.0R
                    Plt.Item.Add(Sw2)

                    wSH = pntG.Z - wH
                    ' Piece below the opening, from pntG.Z-wH up to pntG.Z-Dist-Height. With
                    ' pntG.Z=10, wH=8, Dist=2 and Height=3, it spans 2-5, the upper piece spans
                    ' 8-10, and the opening is 5-8.
                    wSL = wH - kb(i).Dist - kb(i).Height
                    Dim Sw3 As CSwept34
                    Sw3 = New CSwept34
                    Sw3.nPnt = 4
                    Sw3.Pnt(0).X = sx
                    Sw3.Pnt(0).Y = endy
                    Sw3.Pnt(0).Z = wSH

                    Sw3.Pnt(1).X = ex
                    Sw3.Pnt(1).Y = endy
                    Sw3.Pnt(1).Z = Sw3.Pnt(0).Z

                    Sw3.Pnt(2).X = ex
                    Sw3.Pnt(2).Y = endy + kb(i).Width
                    Sw3.Pnt(2).Z = Sw3.Pnt(0).Z

                    Sw3.Pnt(3).X = sx
                    Sw3.Pnt(3).Y = endy + kb(i).Width
                    Sw3.Pnt(3).Z = Sw3.Pnt(0).Z
                    Sw3.length = wSL
                    Sw3.hk = Houkou.xy_z
                    Sw3.LayerNo = LayNo
                    Sw3.cR = -1
                    Sw3.cG = -1
                    Sw3.cB = -1
                    Sw3.cA = 1.0R
                    Plt.Item.Add(Sw3)

                    ' A Notch above 0.001 adds four right-triangle fillets with legs Notch in the
                    ' opening's corners, swept across the thickness wB. The top two hang from the
                    ' opening's top and the bottom two rise from its floor.
                    If kb(i).Notch > 0.001 Then
                        wSH = pntG.Z - kb(i).Dist

                        Dim SwN1 As CSwept34
                        SwN1 = New CSwept34
                        SwN1.nPnt = 3

                        SwN1.Pnt(0).X = sx
                        SwN1.Pnt(0).Y = endy
                        SwN1.Pnt(0).Z = wSH

                        SwN1.Pnt(1).X = sx
                        SwN1.Pnt(1).Y = endy + kb(i).Notch
                        SwN1.Pnt(1).Z = wSH

                        SwN1.Pnt(2).X = sx
                        SwN1.Pnt(2).Y = endy
                        SwN1.Pnt(2).Z = wSH - kb(i).Notch
                        SwN1.length = wB
                        SwN1.hk = Houkou.yz_x
                        SwN1.LayerNo = LayNo
                        SwN1.cR = -1
                        SwN1.cG = -1
                        SwN1.cB = -1
                        SwN1.cA = 1.0R
                        Plt.Item.Add(SwN1)

                        Dim SwN2 As CSwept34
                        SwN2 = New CSwept34
                        SwN2.nPnt = 3

                        SwN2.Pnt(0).X = sx
                        SwN2.Pnt(0).Y = endy + kb(i).Width
                        SwN2.Pnt(0).Z = wSH

                        SwN2.Pnt(1).X = sx
                        SwN2.Pnt(1).Y = endy + kb(i).Width
                        SwN2.Pnt(1).Z = wSH - kb(i).Notch

                        SwN2.Pnt(2).X = sx
                        SwN2.Pnt(2).Y = endy + kb(i).Width - kb(i).Notch
                        SwN2.Pnt(2).Z = wSH
                        SwN2.length = wB
                        SwN2.hk = Houkou.yz_x
                        SwN2.LayerNo = LayNo
                        SwN2.cR = -1
                        SwN2.cG = -1
                        SwN2.cB = -1
                        SwN2.cA = 1.0R
                        Plt.Item.Add(SwN2)

                        wSH = pntG.Z - kb(i).Dist - kb(i).Height

                        Dim SwN3 As CSwept34
                        SwN3 = New CSwept34
                        SwN3.nPnt = 3

                        SwN3.Pnt(0).X = sx
                        SwN3.Pnt(0).Y = endy
                        SwN3.Pnt(0).Z = wSH

                        SwN3.Pnt(1).X = sx
                        SwN3.Pnt(1).Y = endy
                        SwN3.Pnt(1).Z = wSH + kb(i).Notch

                        SwN3.Pnt(2).X = sx
                        SwN3.Pnt(2).Y = endy + kb(i).Notch
                        SwN3.Pnt(2).Z = wSH
                        SwN3.length = wB
                        SwN3.hk = Houkou.yz_x
                        SwN3.LayerNo = LayNo
                        SwN3.cR = -1
                        SwN3.cG = -1
                        SwN3.cB = -1
                        SwN3.cA = 1.0R
                        Plt.Item.Add(SwN3)

                        Dim SwN4 As CSwept34
                        SwN4 = New CSwept34
                        SwN4.nPnt = 3

                        SwN4.Pnt(0).X = sx
                        SwN4.Pnt(0).Y = endy + kb(i).Width
                        SwN4.Pnt(0).Z = wSH

                        SwN4.Pnt(1).X = sx
                        SwN4.Pnt(1).Y = endy + kb(i).Width - kb(i).Notch
                        SwN4.Pnt(1).Z = wSH

                        SwN4.Pnt(2).X = sx
                        SwN4.Pnt(2).Y = endy + kb(i).Width
                        SwN4.Pnt(2).Z = wSH + kb(i).Notch
                        SwN4.length = wB
                        SwN4.hk = Houkou.yz_x
                        SwN4.LayerNo = LayNo
                        SwN4.cR = -1
                        SwN4.cG = -1
                        SwN4.cB = -1
                        SwN4.cA = 1.0R
                        Plt.Item.Add(SwN4)

                    End If
                    If i = 0 Then
                        ' The running start moves past the solid and the opening. The first step
                        ' also adds the pntSG offset, so it matches that opening's endy.
                        sy = sy + kb(i).Pitch + (pntSG.Y - pntG.Y) + kb(i).Width
                    Else
                        sy = sy + kb(i).Pitch + kb(i).Width
                    End If
                Next

                ' Closing solid at full height, from the last opening's end to the panel end
                ' pntG.Y+wL.
                endy = pntG.Y + wL
                wSH = pntG.Z - wH
                wSL = wH
                Dim Sw4 As CSwept34
                Sw4 = New CSwept34
                Sw4.nPnt = 4
                Sw4.Pnt(0).X = sx
                Sw4.Pnt(0).Y = sy
                Sw4.Pnt(0).Z = wSH

                Sw4.Pnt(1).X = ex
                Sw4.Pnt(1).Y = sy
                Sw4.Pnt(1).Z = Sw4.Pnt(0).Z

                Sw4.Pnt(2).X = ex
                Sw4.Pnt(2).Y = endy
                Sw4.Pnt(2).Z = Sw4.Pnt(0).Z

                Sw4.Pnt(3).X = sx
                Sw4.Pnt(3).Y = endy
                Sw4.Pnt(3).Z = Sw4.Pnt(0).Z
                Sw4.length = wSL
                Sw4.hk = Houkou.xy_z
                Sw4.LayerNo = LayNo
                Sw4.cR = -1
                Sw4.cG = -1
                Sw4.cB = -1
                Sw4.cA = 1.0R
                Plt.Item.Add(Sw4)
            Else
                ' The same layout turned to run along X. Openings cut through the whole depth wL
                ' in Y, and the closing piece ends at pntG.X+wB.
                sy = pntG.Y
                endy = sy + wL
                sx = pntG.X
                For i = 0 To kb.Count - 1
                    If i = 0 Then
                        ex = sx + kb(i).Pitch + (pntSG.X - pntG.X)
                    Else
                        ex = sx + kb(i).Pitch
                    End If
                    wSH = pntG.Z - wH
                    wSL = wH
                    Dim Sw1 As CSwept34
                    Sw1 = New CSwept34
                    Sw1.nPnt = 4
                    Sw1.Pnt(0).X = sx
                    Sw1.Pnt(0).Y = sy
                    Sw1.Pnt(0).Z = wSH

                    Sw1.Pnt(1).X = ex
                    Sw1.Pnt(1).Y = sy
                    Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(2).X = ex
                    Sw1.Pnt(2).Y = endy
                    Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                    Sw1.Pnt(3).X = sx
                    Sw1.Pnt(3).Y = endy
                    Sw1.Pnt(3).Z = Sw1.Pnt(0).Z
                    Sw1.length = wSL
                    Sw1.hk = Houkou.xy_z
                    Sw1.LayerNo = LayNo
                    Sw1.cR = -1
                    Sw1.cG = -1
                    Sw1.cB = -1
                    Sw1.cA = 1.0R
                    Plt.Item.Add(Sw1)

                    wSH = pntG.Z - kb(i).Dist
                    wSL = kb(i).Dist
                    Dim Sw2 As CSwept34
                    Sw2 = New CSwept34
                    Sw2.nPnt = 4
                    Sw2.Pnt(0).X = ex
                    Sw2.Pnt(0).Y = sy
                    Sw2.Pnt(0).Z = wSH

                    Sw2.Pnt(1).X = ex + kb(i).Width
                    Sw2.Pnt(1).Y = sy
                    Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(2).X = ex + kb(i).Width
                    Sw2.Pnt(2).Y = endy
                    Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                    Sw2.Pnt(3).X = ex
                    Sw2.Pnt(3).Y = endy
                    Sw2.Pnt(3).Z = Sw2.Pnt(0).Z
                    Sw2.length = wSL
                    Sw2.hk = Houkou.xy_z
                    Sw2.LayerNo = LayNo
                    Sw2.cR = -1
                    Sw2.cG = -1
                    Sw2.cB = -1
                    Sw2.cA = 1.0R
                    Plt.Item.Add(Sw2)

                    wSH = pntG.Z - wH
                    wSL = wH - kb(i).Dist - kb(i).Height
                    Dim Sw3 As CSwept34
                    Sw3 = New CSwept34
                    Sw3.nPnt = 4
                    Sw3.Pnt(0).X = ex
                    Sw3.Pnt(0).Y = sy
                    Sw3.Pnt(0).Z = wSH

                    Sw3.Pnt(1).X = ex + kb(i).Width
                    Sw3.Pnt(1).Y = sy
                    Sw3.Pnt(1).Z = Sw3.Pnt(0).Z

                    Sw3.Pnt(2).X = ex + kb(i).Width
                    Sw3.Pnt(2).Y = endy
                    Sw3.Pnt(2).Z = Sw3.Pnt(0).Z

                    Sw3.Pnt(3).X = ex
                    Sw3.Pnt(3).Y = endy
                    Sw3.Pnt(3).Z = Sw3.Pnt(0).Z
                    Sw3.length = wSL
                    Sw3.hk = Houkou.xy_z
                    Sw3.LayerNo = LayNo
                    Sw3.cR = -1
                    Sw3.cG = -1
                    Sw3.cB = -1
                    Sw3.cA = 1.0R
                    Plt.Item.Add(Sw3)

                    If kb(i).Notch > 0.001 Then
                        wSH = pntG.Z - kb(i).Dist

                        Dim SwN1 As CSwept34
                        SwN1 = New CSwept34
                        SwN1.nPnt = 3

                        SwN1.Pnt(0).X = ex
                        SwN1.Pnt(0).Y = sy
                        SwN1.Pnt(0).Z = wSH

                        SwN1.Pnt(1).X = ex
                        SwN1.Pnt(1).Y = sy
                        SwN1.Pnt(1).Z = wSH - kb(i).Notch

                        SwN1.Pnt(2).X = ex + kb(i).Notch
                        SwN1.Pnt(2).Y = sy
                        SwN1.Pnt(2).Z = wSH
                        ' Here the notches are swept along Y by the panel depth wL, matching
                        ' openings that run through the whole depth.
                        SwN1.length = wL
                        SwN1.hk = Houkou.xz_y
                        SwN1.LayerNo = LayNo
                        SwN1.cR = -1
                        SwN1.cG = -1
                        SwN1.cB = -1
                        SwN1.cA = 1.0R
                        Plt.Item.Add(SwN1)

                        Dim SwN2 As CSwept34
                        SwN2 = New CSwept34
                        SwN2.nPnt = 3

                        SwN2.Pnt(0).X = ex + kb(i).Width
                        SwN2.Pnt(0).Y = sy
                        SwN2.Pnt(0).Z = wSH

                        SwN2.Pnt(1).X = ex + kb(i).Width - kb(i).Notch
                        SwN2.Pnt(1).Y = sy
                        SwN2.Pnt(1).Z = wSH

                        SwN2.Pnt(2).X = ex + kb(i).Width
                        SwN2.Pnt(2).Y = sy
                        SwN2.Pnt(2).Z = wSH - kb(i).Notch
                        SwN2.length = wL
                        SwN2.hk = Houkou.xz_y
                        SwN2.LayerNo = LayNo
                        SwN2.cR = -1
                        SwN2.cG = -1
                        SwN2.cB = -1
                        SwN2.cA = 1.0R
                        Plt.Item.Add(SwN2)

                        wSH = pntG.Z - kb(i).Dist - kb(i).Height

                        Dim SwN3 As CSwept34
                        SwN3 = New CSwept34
                        SwN3.nPnt = 3

                        SwN3.Pnt(0).X = ex
                        SwN3.Pnt(0).Y = sy
                        SwN3.Pnt(0).Z = wSH

                        SwN3.Pnt(1).X = ex + kb(i).Notch
                        SwN3.Pnt(1).Y = sy
                        SwN3.Pnt(1).Z = wSH

                        SwN3.Pnt(2).X = ex
                        SwN3.Pnt(2).Y = sy
                        SwN3.Pnt(2).Z = wSH + kb(i).Notch
                        SwN3.length = wL
                        SwN3.hk = Houkou.xz_y
                        SwN3.LayerNo = LayNo
                        SwN3.cR = -1
                        SwN3.cG = -1
                        SwN3.cB = -1
                        SwN3.cA = 1.0R
                        Plt.Item.Add(SwN3)

                        Dim SwN4 As CSwept34
                        SwN4 = New CSwept34
                        SwN4.nPnt = 3

                        SwN4.Pnt(0).X = ex + kb(i).Width
                        SwN4.Pnt(0).Y = sy
                        SwN4.Pnt(0).Z = wSH

                        SwN4.Pnt(1).X = ex + kb(i).Width
                        SwN4.Pnt(1).Y = sy
                        SwN4.Pnt(1).Z = wSH + kb(i).Notch

                        SwN4.Pnt(2).X = ex + kb(i).Width - kb(i).Notch
                        SwN4.Pnt(2).Y = sy
                        SwN4.Pnt(2).Z = wSH
                        SwN4.length = wL
                        SwN4.hk = Houkou.xz_y
                        SwN4.LayerNo = LayNo
                        SwN4.cR = -1
                        SwN4.cG = -1
                        SwN4.cB = -1
                        SwN4.cA = 1.0R
                        Plt.Item.Add(SwN4)

                    End If
                    If i = 0 Then
                        sx = sx + kb(i).Pitch + (pntSG.X - pntG.X) + kb(i).Width
                    Else
                        sx = sx + kb(i).Pitch + kb(i).Width
                    End If
                Next
                ex = pntG.X + wB
                wSH = pntG.Z - wH
                wSL = wH
                Dim Sw4 As CSwept34
                Sw4 = New CSwept34
                Sw4.nPnt = 4
                Sw4.Pnt(0).X = sx
                Sw4.Pnt(0).Y = sy
                Sw4.Pnt(0).Z = wSH

                Sw4.Pnt(1).X = ex
                Sw4.Pnt(1).Y = sy
                Sw4.Pnt(1).Z = Sw4.Pnt(0).Z

                Sw4.Pnt(2).X = ex
                Sw4.Pnt(2).Y = endy
                Sw4.Pnt(2).Z = Sw4.Pnt(0).Z

                Sw4.Pnt(3).X = sx
                Sw4.Pnt(3).Y = endy
                Sw4.Pnt(3).Z = Sw4.Pnt(0).Z
                Sw4.length = wSL
                Sw4.hk = Houkou.xy_z
                Sw4.LayerNo = LayNo
                Sw4.cR = -1
                Sw4.cG = -1
                Sw4.cB = -1
                Sw4.cA = 1.0R
                Plt.Item.Add(Sw4)

            End If
        Else

            ' Stacked layout, from the top down. Each entry gives a full-plan solid Pitch thick,
            ' then a band Height thick split by one opening Width wide. That opening is placed
            ' Dist, plus the pntSG offset, from the panel's start.
            If kb(0).VHsw = 1 Then
                Dim wSD As Double
                Dim SymboW As CSwept34
                If wDirect = 0 Then 'x方向

                    sx = pntG.X
                    ex = sx + wB
                    sy = pntG.Y
                    endy = sy + wL
                    Dim z As Double
                    z = pntG.Z

                    For i = 0 To kb.Count - 1
                        wSH = z - kb(i).Pitch
                        wSL = kb(i).Pitch
                        ' Offset of the opening within the band, measured from sy. In this layout
                        ' Dist is an in-plane offset rather than a depth, and the pntSG shift
                        ' applies to every entry.
                        wSD = kb(i).Dist + (pntSG.Y - pntG.Y)
                        Dim Sw1 As CSwept34
                        Sw1 = New CSwept34
                        Sw1.nPnt = 4
                        Sw1.Pnt(0).X = sx
                        Sw1.Pnt(0).Y = sy
                        Sw1.Pnt(0).Z = wSH

                        Sw1.Pnt(1).X = ex
                        Sw1.Pnt(1).Y = sy
                        Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                        Sw1.Pnt(2).X = ex
                        Sw1.Pnt(2).Y = endy
                        Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                        Sw1.Pnt(3).X = sx
                        Sw1.Pnt(3).Y = endy
                        Sw1.Pnt(3).Z = Sw1.Pnt(0).Z
                        Sw1.length = wSL
                        Sw1.hk = Houkou.xy_z
                        Sw1.LayerNo = LayNo
                        Sw1.cR = -1
                        Sw1.cG = -1
                        Sw1.cB = -1
                        Sw1.cA = 1.0R
                        Plt.Item.Add(Sw1)

                        ' The band pieces either side of the opening span sy to sy+wSD and
                        ' sy+wSD+Width to endy.
                        wSH = z - kb(i).Pitch - kb(i).Height
                        wSL = kb(i).Height
                        Dim Sw2 As CSwept34
                        Sw2 = New CSwept34
                        Sw2.nPnt = 4
                        Sw2.Pnt(0).X = sx
                        Sw2.Pnt(0).Y = sy
                        Sw2.Pnt(0).Z = wSH

                        Sw2.Pnt(1).X = ex
                        Sw2.Pnt(1).Y = sy
                        Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(2).X = ex
                        Sw2.Pnt(2).Y = sy + wSD
                        Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(3).X = sx
                        Sw2.Pnt(3).Y = sy + wSD
                        Sw2.Pnt(3).Z = Sw2.Pnt(0).Z
                        Sw2.length = wSL
                        Sw2.hk = Houkou.xy_z
                        Sw2.LayerNo = LayNo
                        Sw2.cR = -1
                        Sw2.cG = -1
                        Sw2.cB = -1
                        Sw2.cA = 1.0R
                        Plt.Item.Add(Sw2)

                        Dim Sw3 As CSwept34
                        Sw3 = New CSwept34
                        Sw3.nPnt = 4
                        Sw3.Pnt(0).X = sx
                        Sw3.Pnt(0).Y = sy + wSD + kb(i).Width
                        Sw3.Pnt(0).Z = wSH

                        Sw3.Pnt(1).X = ex
                        Sw3.Pnt(1).Y = sy + wSD + kb(i).Width
                        Sw3.Pnt(1).Z = Sw3.Pnt(0).Z

                        Sw3.Pnt(2).X = ex
                        Sw3.Pnt(2).Y = endy
                        Sw3.Pnt(2).Z = Sw3.Pnt(0).Z

                        Sw3.Pnt(3).X = sx
                        Sw3.Pnt(3).Y = endy
                        Sw3.Pnt(3).Z = Sw3.Pnt(0).Z
                        Sw3.length = wSL
                        Sw3.hk = Houkou.xy_z
                        Sw3.LayerNo = LayNo
                        Sw3.cR = -1
                        Sw3.cG = -1
                        Sw3.cB = -1
                        Sw3.cA = 1.0R
                        Plt.Item.Add(Sw3)

                        If kb(i).Notch > 0.001 Then
                            wSH = z - kb(i).Pitch

                            Dim SwN1 As CSwept34
                            SwN1 = New CSwept34
                            SwN1.nPnt = 3

                            SwN1.Pnt(0).X = sx
                            SwN1.Pnt(0).Y = sy + wSD
                            SwN1.Pnt(0).Z = wSH

                            SwN1.Pnt(1).X = sx
                            SwN1.Pnt(1).Y = sy + wSD + kb(i).Notch
                            SwN1.Pnt(1).Z = wSH

                            SwN1.Pnt(2).X = sx
                            SwN1.Pnt(2).Y = sy + wSD
                            SwN1.Pnt(2).Z = wSH - kb(i).Notch
                            SwN1.length = wB
                            SwN1.hk = Houkou.yz_x
                            SwN1.LayerNo = LayNo
                            SwN1.cR = -1
                            SwN1.cG = -1
                            SwN1.cB = -1
                            SwN1.cA = 1.0R
                            Plt.Item.Add(SwN1)

                            Dim SwN2 As CSwept34
                            SwN2 = New CSwept34
                            SwN2.nPnt = 3

                            SwN2.Pnt(0).X = sx
                            SwN2.Pnt(0).Y = sy + wSD + kb(i).Width
                            SwN2.Pnt(0).Z = wSH

                            SwN2.Pnt(1).X = sx
                            SwN2.Pnt(1).Y = sy + wSD + kb(i).Width
                            SwN2.Pnt(1).Z = wSH - kb(i).Notch

                            SwN2.Pnt(2).X = sx
                            SwN2.Pnt(2).Y = sy + wSD + kb(i).Width - kb(i).Notch
                            SwN2.Pnt(2).Z = wSH
                            SwN2.length = wB
                            SwN2.hk = Houkou.yz_x
                            SwN2.LayerNo = LayNo
                            SwN2.cR = -1
                            SwN2.cG = -1
                            SwN2.cB = -1
                            SwN2.cA = 1.0R
                            Plt.Item.Add(SwN2)

                            wSH = z - kb(i).Pitch - kb(i).Height

                            Dim SwN3 As CSwept34
                            SwN3 = New CSwept34
                            SwN3.nPnt = 3

                            SwN3.Pnt(0).X = sx
                            SwN3.Pnt(0).Y = sy + wSD
                            SwN3.Pnt(0).Z = wSH

                            SwN3.Pnt(1).X = sx
                            SwN3.Pnt(1).Y = sy + wSD
                            SwN3.Pnt(1).Z = wSH + kb(i).Notch

                            SwN3.Pnt(2).X = sx
                            SwN3.Pnt(2).Y = sy + wSD + kb(i).Notch
                            SwN3.Pnt(2).Z = wSH
                            SwN3.length = wB
                            SwN3.hk = Houkou.yz_x
                            SwN3.LayerNo = LayNo
                            SwN3.cR = -1
                            SwN3.cG = -1
                            SwN3.cB = -1
                            SwN3.cA = 1.0R
                            Plt.Item.Add(SwN3)

                            Dim SwN4 As CSwept34
                            SwN4 = New CSwept34
                            SwN4.nPnt = 3

                            SwN4.Pnt(0).X = sx
                            SwN4.Pnt(0).Y = sy + wSD + kb(i).Width
                            SwN4.Pnt(0).Z = wSH

                            SwN4.Pnt(1).X = sx
                            SwN4.Pnt(1).Y = sy + wSD + kb(i).Width - kb(i).Notch
                            SwN4.Pnt(1).Z = wSH

                            SwN4.Pnt(2).X = sx
                            SwN4.Pnt(2).Y = sy + wSD + kb(i).Width
                            SwN4.Pnt(2).Z = wSH + kb(i).Notch
                            SwN4.length = wB
                            SwN4.hk = Houkou.yz_x
                            SwN4.LayerNo = LayNo
                            SwN4.cR = -1
                            SwN4.cG = -1
                            SwN4.cB = -1
                            SwN4.cA = 1.0R
                            Plt.Item.Add(SwN4)


                        End If
                        ' z steps down past the slab and band just built, so the next entry starts
                        ' below them.
                        z = z - (kb(i).Pitch + kb(i).Height)
                    Next

                    ' Closing slab from the panel bottom up to the last z. For example, pntG.Z=10,
                    ' wH=8 and one entry with Pitch 1 and Height 2 give: slab 9-10, band 7-9 with
                    ' its gap, and closing slab 2-7.
                    wSH = pntG.Z - wH
                    wSL = z - wSH
                    SymboW = New CSwept34
                    SymboW.nPnt = 4
                    SymboW.Pnt(0).X = sx
                    SymboW.Pnt(0).Y = sy
                    SymboW.Pnt(0).Z = wSH

                    SymboW.Pnt(1).X = ex
                    SymboW.Pnt(1).Y = sy
                    SymboW.Pnt(1).Z = SymboW.Pnt(0).Z

                    SymboW.Pnt(2).X = ex
                    SymboW.Pnt(2).Y = endy
                    SymboW.Pnt(2).Z = SymboW.Pnt(0).Z

                    SymboW.Pnt(3).X = sx
                    SymboW.Pnt(3).Y = endy
                    SymboW.Pnt(3).Z = SymboW.Pnt(0).Z
                    SymboW.length = wSL
                    SymboW.hk = Houkou.xy_z
                    SymboW.LayerNo = LayNo
                    SymboW.cR = -1
                    SymboW.cG = -1
                    SymboW.cB = -1
                    SymboW.cA = 1.0R
                    Plt.Item.Add(SymboW)

                Else
                    ' The same stacking with the wall running along X. The opening offset wSD and
                    ' Width are measured in X, and the notches are swept along Y by wL.
                    sx = pntG.X
                    ex = sx + wB
                    sy = pntG.Y
                    endy = sy + wL
                    Dim z As Double
                    z = pntG.Z

                    Dim Sw1 As CSwept34
                    For i = 0 To kb.Count - 1
                        wSH = z - kb(i).Pitch
                        wSL = kb(i).Pitch
                        wSD = kb(i).Dist + (pntSG.X - pntG.X)
                        Sw1 = New CSwept34
                        Sw1.nPnt = 4
                        Sw1.Pnt(0).X = sx
                        Sw1.Pnt(0).Y = sy
                        Sw1.Pnt(0).Z = wSH

                        Sw1.Pnt(1).X = ex
                        Sw1.Pnt(1).Y = sy
                        Sw1.Pnt(1).Z = Sw1.Pnt(0).Z

                        Sw1.Pnt(2).X = ex
                        Sw1.Pnt(2).Y = endy
                        Sw1.Pnt(2).Z = Sw1.Pnt(0).Z

                        Sw1.Pnt(3).X = sx
                        Sw1.Pnt(3).Y = endy
                        Sw1.Pnt(3).Z = Sw1.Pnt(0).Z
                        Sw1.length = wSL
                        Sw1.hk = Houkou.xy_z
                        Sw1.LayerNo = LayNo
                        Sw1.cR = -1
                        Sw1.cG = -1
                        Sw1.cB = -1
                        Sw1.cA = 1.0R
                        Plt.Item.Add(Sw1)

                        wSH = z - kb(i).Pitch - kb(i).Height
                        wSL = kb(i).Height
                        Dim Sw2 As CSwept34
                        Sw2 = New CSwept34
                        Sw2.nPnt = 4
                        Sw2.Pnt(0).X = sx
                        Sw2.Pnt(0).Y = sy
                        Sw2.Pnt(0).Z = wSH

                        Sw2.Pnt(1).X = sx + wSD
                        Sw2.Pnt(1).Y = sy
                        Sw2.Pnt(1).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(2).X = sx + wSD
                        Sw2.Pnt(2).Y = endy
                        Sw2.Pnt(2).Z = Sw2.Pnt(0).Z

                        Sw2.Pnt(3).X = sx
                        Sw2.Pnt(3).Y = endy
                        Sw2.Pnt(3).Z = Sw2.Pnt(0).Z
                        Sw2.length = wSL
                        Sw2.hk = Houkou.xy_z
                        Sw2.LayerNo = LayNo
                        Sw2.cR = -1
                        Sw2.cG = -1
                        Sw2.cB = -1
                        Sw2.cA = 1.0R
                        Plt.Item.Add(Sw2)

                        Dim Sw3 As CSwept34
                        Sw3 = New CSwept34
                        Sw3.nPnt = 4
                        Sw3.Pnt(0).X = sx + wSD + kb(i).Width
                        Sw3.Pnt(0).Y = sy
                        Sw3.Pnt(0).Z = wSH

                        Sw3.Pnt(1).X = ex
                        Sw3.Pnt(1).Y = sy
                        Sw3.Pnt(1).Z = Sw3.Pnt(0).Z

                        Sw3.Pnt(2).X = ex
                        Sw3.Pnt(2).Y = endy
                        Sw3.Pnt(2).Z = Sw3.Pnt(0).Z

                        Sw3.Pnt(3).X = sx + wSD + kb(i).Width
                        Sw3.Pnt(3).Y = endy
                        Sw3.Pnt(3).Z = Sw3.Pnt(0).Z
                        Sw3.length = wSL
                        Sw3.hk = Houkou.xy_z
                        Sw3.LayerNo = LayNo
                        Sw3.cR = -1
                        Sw3.cG = -1
                        Sw3.cB = -1
                        Sw3.cA = 1.0R
                        Plt.Item.Add(Sw3)

                        If kb(i).Notch > 0.001 Then
                            wSH = z - kb(i).Pitch

                            Dim SwN1 As CSwept34
                            SwN1 = New CSwept34
                            SwN1.nPnt = 3

                            SwN1.Pnt(0).X = sx + wSD
                            SwN1.Pnt(0).Y = sy
                            SwN1.Pnt(0).Z = wSH

                            SwN1.Pnt(1).X = sx + wSD
                            SwN1.Pnt(1).Y = sy
                            SwN1.Pnt(1).Z = wSH - kb(i).Notch

                            SwN1.Pnt(2).X = sx + wSD + kb(i).Notch
                            SwN1.Pnt(2).Y = sy
                            SwN1.Pnt(2).Z = wSH
                            SwN1.length = wL
                            SwN1.hk = Houkou.xz_y
                            SwN1.LayerNo = LayNo
                            SwN1.cR = -1
                            SwN1.cG = -1
                            SwN1.cB = -1
                            SwN1.cA = 1.0R
                            Plt.Item.Add(SwN1)

                            Dim SwN2 As CSwept34
                            SwN2 = New CSwept34
                            SwN2.nPnt = 3

                            SwN2.Pnt(0).X = sx + wSD + kb(i).Width
                            SwN2.Pnt(0).Y = sy
                            SwN2.Pnt(0).Z = wSH

                            SwN2.Pnt(1).X = sx + wSD + kb(i).Width - kb(i).Notch
                            SwN2.Pnt(1).Y = sy
                            SwN2.Pnt(1).Z = wSH

                            SwN2.Pnt(2).X = sx + wSD + kb(i).Width
                            SwN2.Pnt(2).Y = sy
                            SwN2.Pnt(2).Z = wSH - kb(i).Notch
                            SwN2.length = wL
                            SwN2.hk = Houkou.xz_y
                            SwN2.LayerNo = LayNo
                            SwN2.cR = -1
                            SwN2.cG = -1
                            SwN2.cB = -1
                            SwN2.cA = 1.0R
                            Plt.Item.Add(SwN2)

                            wSH = z - kb(i).Pitch - kb(i).Height

                            Dim SwN3 As CSwept34
                            SwN3 = New CSwept34
                            SwN3.nPnt = 3

                            SwN3.Pnt(0).X = sx + wSD
                            SwN3.Pnt(0).Y = sy
                            SwN3.Pnt(0).Z = wSH

                            SwN3.Pnt(1).X = sx + wSD + kb(i).Notch
                            SwN3.Pnt(1).Y = sy
                            SwN3.Pnt(1).Z = wSH

                            SwN3.Pnt(2).X = sx + wSD
                            SwN3.Pnt(2).Y = sy
                            SwN3.Pnt(2).Z = wSH + kb(i).Notch
                            SwN3.length = wL
                            SwN3.hk = Houkou.xz_y
                            SwN3.LayerNo = LayNo
                            SwN3.cR = -1
                            SwN3.cG = -1
                            SwN3.cB = -1
                            SwN3.cA = 1.0R
                            Plt.Item.Add(SwN3)

                            Dim SwN4 As CSwept34
                            SwN4 = New CSwept34
                            SwN4.nPnt = 3

                            SwN4.Pnt(0).X = sx + wSD + kb(i).Width
                            SwN4.Pnt(0).Y = sy
                            SwN4.Pnt(0).Z = wSH

                            SwN4.Pnt(1).X = sx + wSD + kb(i).Width
                            SwN4.Pnt(1).Y = sy
                            SwN4.Pnt(1).Z = wSH + kb(i).Notch

                            SwN4.Pnt(2).X = sx + wSD + kb(i).Width - kb(i).Notch
                            SwN4.Pnt(2).Y = sy
                            SwN4.Pnt(2).Z = wSH
                            SwN4.length = wL
                            SwN4.hk = Houkou.xz_y
                            SwN4.LayerNo = LayNo
                            SwN4.cR = -1
                            SwN4.cG = -1
                            SwN4.cB = -1
                            SwN4.cA = 1.0R
                            Plt.Item.Add(SwN4)


                        End If
                        z = z - (kb(i).Pitch + kb(i).Height)
                    Next

                    wSH = pntG.Z - wH
                    wSL = z - wSH
                    SymboW = New CSwept34
                    SymboW.nPnt = 4
                    SymboW.Pnt(0).X = sx
                    SymboW.Pnt(0).Y = sy
                    SymboW.Pnt(0).Z = wSH

                    SymboW.Pnt(1).X = ex
                    SymboW.Pnt(1).Y = sy
                    SymboW.Pnt(1).Z = SymboW.Pnt(0).Z

                    SymboW.Pnt(2).X = ex
                    SymboW.Pnt(2).Y = endy
                    SymboW.Pnt(2).Z = SymboW.Pnt(0).Z

                    SymboW.Pnt(3).X = sx
                    SymboW.Pnt(3).Y = endy
                    SymboW.Pnt(3).Z = SymboW.Pnt(0).Z
                    SymboW.length = wSL
                    SymboW.hk = Houkou.xy_z
                    SymboW.LayerNo = LayNo
                    SymboW.cR = -1
                    SymboW.cG = -1
                    SymboW.cB = -1
                    SymboW.cA = 1.0R
                    Plt.Item.Add(SymboW)

                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds stacked horizontal slabs over a four-sided outline through the corner cells' outer
    ''' corners, one slab per band between levels derived from wNaka. The outline points come in
    ''' duplicated pairs, and Distinct reduces each profile to its corners. Slab p goes on layer
    ''' LayNo+p.
    ''' </summary>
    Private Sub Make_Nakadume_Part(ByVal pntG As List(Of OpenTK.Vector3d), ByVal wB As List(Of Double), ByVal wL As List(Of Double), ByVal wS As Double, ByVal wZ As Double, ByVal wBp As Double, ByVal wH As Double, ByVal wHmKSw As Integer,
                                         ByVal wT As List(Of List(Of Kakufuku)), wNaka As List(Of Double),
                                          ByVal Plt As AsPltParts, ByVal LayNo As Integer)
        ' The exit test below reads as A Or B Or (C And D), because And binds tighter than Or. It
        ' leaves when there are no Naka widths (no fill layer to put the part on), when sw is 0,
        ' or when sw is 1 with wHmKSw 0.
        Dim p As Integer

        '隔壁有りの場合は、ここで抜ける　　　　　　　　中柱に隔壁を設けた場合、作成を行なわない
        If wNaka.Count = 0 Or (wT(0)(2).sw = 0 Or wT(0)(2).sw = 1 And wHmKSw = 0) Then Exit Sub

        ' Outer corners of the four corner cells: low-X low-Y of cell 0, high-X low-Y of cell 1,
        ' high-X high-Y of cell 2, and low-X high-Y of cell 3. Each corner is listed twice,
        ' filling eight slots.
        Dim pnp As New List(Of OpenTK.Vector3d)
        pnp.Add(New OpenTK.Vector3d(pntG(0).X, pntG(0).Y, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(0).X, pntG(0).Y, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(1).X + wB(1), pntG(1).Y, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(1).X + wB(1), pntG(1).Y, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(2).X + wB(2), pntG(2).Y + wL(2), 0))
        pnp.Add(New OpenTK.Vector3d(pntG(2).X + wB(2), pntG(2).Y + wL(2), 0))
        pnp.Add(New OpenTK.Vector3d(pntG(3).X, pntG(3).Y + wL(3), 0))
        pnp.Add(New OpenTK.Vector3d(pntG(3).X, pntG(3).Y + wL(3), 0))

        ' Band levels, from the top down. Start at wH+wZ, subtract each wNaka in turn, keep a
        ' level only while it stays above the row-2 band top wT(0)(2).Z+H, and finish with that
        ' top. For example, top 10, wNaka {3,3,3} and band top 2 give keLS = {10,7,4,2}.
        Dim keLS As New List(Of Double)

        keLS.Add(wH + wZ)
        Dim keL As Double = wH + wZ
        For p = 0 To wNaka.Count - 1

            keL = keL - wNaka(p)
            If keL <= wH + wZ And keL > wT(0)(2).Z + wT(0)(2).H Then
                keLS.Add(keL)
            End If
        Next
        keLS.Add(wT(0)(2).Z + wT(0)(2).H)

        ' One slab per pair of consecutive levels, with its bottom at keLS(p+1).
        For p = 0 To keLS.Count - 2
            Dim sw1 As New CSweptN
            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(0).X, pnp(0).Y, 0))
            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(1).X, pnp(1).Y, 0))

            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(2).X, pnp(2).Y, 0))
            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(3).X, pnp(3).Y, 0))

            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(4).X, pnp(4).Y, 0))
            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(5).X, pnp(5).Y, 0))

            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(6).X, pnp(6).Y, 0))
            sw1.Pnt.Add(New OpenTK.Vector3d(pnp(7).X, pnp(7).Y, 0))

            ' Distinct compares Vector3d values exactly, which collapses the duplicated pairs to
            ' four points; nPnt then follows the resulting count.
            sw1.Pnt = sw1.Pnt.Distinct().ToList

            sw1.nPnt = sw1.Pnt.Count
            sw1.Location.X = 0
            sw1.Location.Y = 0
            sw1.Location.Z = keLS(p + 1)

            ' Levels closer together than 1e-6 make no slab.
            If Math.Abs(keLS(p) - keLS(p + 1)) < 0.000001 Then

            Else
                sw1.Length = keLS(p) - keLS(p + 1)
                sw1.hk = Houkou.xy_z
                ' Slab p lands on the p-th layer after the first Naka slot. This relies on
                ' Make3DModel numbering those slots consecutively.
                sw1.LayerNo = LayNo + p
                sw1.cR = -1
                sw1.cG = -1
                sw1.cB = -1
                sw1.cA = -1
                Plt.Item.Add(sw1)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same banding as Make_Nakadume_Part, but the outline is chamfered by wS at each of its four
    ''' corners and the top is lowered by wSH. Each band is built from CSwept34 quadrilaterals: one
    ''' when a chamfer collapses, three otherwise.
    ''' </summary>
    Private Sub Make_Nakadume_Part_Noface(ByVal pntG As List(Of OpenTK.Vector3d), ByVal wB As List(Of Double), ByVal wL As List(Of Double), ByVal wS As Double, ByVal wZ As Double, ByVal wBp As Double, ByVal wH As Double, ByVal wHmKSw As Integer,
                                         ByVal wT As List(Of List(Of Kakufuku)), wNaka As List(Of Double), ByVal wSH As Double,
                                          ByVal Plt As AsPltParts, ByVal LayNo As Integer)
        ' The exit test that follows is the same as in Make_Nakadume_Part.
        Dim p As Integer

        '中柱に隔壁を設けた場合、作成を行なわない
        If wNaka.Count = 0 Or (wT(0)(2).sw = 0 Or wT(0)(2).sw = 1 And wHmKSw = 0) Then Exit Sub

        ' An octagon around the grid outline, listed in order: each outer corner is replaced by
        ' two points wS away along its two edges. For example, pnp(0) and pnp(1) flank the low-X
        ' low-Y corner.
        Dim pnp As New List(Of OpenTK.Vector3d)
        pnp.Add(New OpenTK.Vector3d(pntG(0).X, pntG(0).Y + wS, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(0).X + wS, pntG(0).Y, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(1).X + wB(1) - wS, pntG(1).Y, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(1).X + wB(1), pntG(1).Y + wS, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(2).X + wB(2), pntG(2).Y + wL(2) - wS, 0))
        pnp.Add(New OpenTK.Vector3d(pntG(2).X + wB(2) - wS, pntG(2).Y + wL(2), 0))
        pnp.Add(New OpenTK.Vector3d(pntG(3).X + wS, pntG(3).Y + wL(3), 0))
        pnp.Add(New OpenTK.Vector3d(pntG(3).X, pntG(3).Y + wL(3) - wS, 0))

        Dim keLS As New List(Of Double)

        ' The top of the stack is wH+wZ-wSH, and the level filter below uses the same lowered top.
        keLS.Add(wH + wZ - wSH)
        Dim keL As Double = wH + wZ - wSH

        For p = 0 To wNaka.Count - 1
            keL = keL - wNaka(p)
            If keL <= wH + wZ - wSH And keL > wT(0)(2).Z + wT(0)(2).H Then
                keLS.Add(keL)
            End If
        Next
        keLS.Add(wT(0)(2).Z + wT(0)(2).H)

        For p = 0 To keLS.Count - 2

            ' And binds tighter than Or, so this holds when any chamfer pair coincides within
            ' 1e-5, as with wS=0. The outline is then taken as the rectangle through pnp 0, 2, 4
            ' and 6.
            If (Math.Abs(pnp(0).X - pnp(1).X) < 0.00001) And (Math.Abs(pnp(0).Y - pnp(1).Y) < 0.00001) Or (Math.Abs(pnp(2).X - pnp(3).X) < 0.00001) And (Math.Abs(pnp(2).Y - pnp(3).Y) < 0.00001) Or (Math.Abs(pnp(4).X - pnp(5).X) < 0.00001) And (Math.Abs(pnp(4).Y - pnp(5).Y) < 0.00001) Or (Math.Abs(pnp(6).X - pnp(7).X) < 0.00001) And (Math.Abs(pnp(6).Y - pnp(7).Y) < 0.00001) Then

                Dim Sw1 As CSwept34
                Sw1 = New CSwept34
                Sw1.nPnt = 4
                Sw1.Pnt(0).X = pnp(0).X
                Sw1.Pnt(0).Y = pnp(0).Y
                Sw1.Pnt(0).Z = keLS(p + 1)

                Sw1.Pnt(1).X = pnp(2).X
                Sw1.Pnt(1).Y = pnp(2).Y
                Sw1.Pnt(1).Z = keLS(p + 1)

                Sw1.Pnt(2).X = pnp(4).X
                Sw1.Pnt(2).Y = pnp(4).Y
                Sw1.Pnt(2).Z = keLS(p + 1)

                Sw1.Pnt(3).X = pnp(6).X
                Sw1.Pnt(3).Y = pnp(6).Y
                Sw1.Pnt(3).Z = keLS(p + 1)

                Sw1.length = keLS(p) - keLS(p + 1)
                Sw1.hk = Houkou.xy_z
                Sw1.LayerNo = LayNo + p
                Sw1.cR = -1
                Sw1.cG = -1
                Sw1.cB = -1
                Sw1.cA = -1
                ' A band thinner than 1e-6 makes no piece.
                If Sw1.length > 0.000001 Then
                    Plt.Item.Add(Sw1)
                End If


            Else
                ' Three quads tile the octagon: pnp 0-1-2-3 is the low-Y trapezoid strip wS deep,
                ' 0-3-4-7 the middle rectangle, and 4-5-6-7 the high-Y trapezoid.
                Dim Sw1 As CSwept34
                Sw1 = New CSwept34
                Sw1.nPnt = 4
                Sw1.Pnt(0).X = pnp(0).X
                Sw1.Pnt(0).Y = pnp(0).Y
                Sw1.Pnt(0).Z = keLS(p + 1)

                Sw1.Pnt(1).X = pnp(1).X
                Sw1.Pnt(1).Y = pnp(1).Y
                Sw1.Pnt(1).Z = keLS(p + 1)

                Sw1.Pnt(2).X = pnp(2).X
                Sw1.Pnt(2).Y = pnp(2).Y
                Sw1.Pnt(2).Z = keLS(p + 1)

                Sw1.Pnt(3).X = pnp(3).X
                Sw1.Pnt(3).Y = pnp(3).Y
                Sw1.Pnt(3).Z = keLS(p + 1)

                Sw1.length = keLS(p) - keLS(p + 1)
                Sw1.hk = Houkou.xy_z
                Sw1.LayerNo = LayNo + p
                Sw1.cR = -1
                Sw1.cG = -1
                Sw1.cB = -1
                Sw1.cA = -1
                If Sw1.length > 0.000001 Then
                    Plt.Item.Add(Sw1)
                End If

                ' The middle rectangle between the two chamfer strips.
                Dim Sw2 As CSwept34
                Sw2 = New CSwept34
                Sw2.nPnt = 4
                Sw2.Pnt(0).X = pnp(0).X
                Sw2.Pnt(0).Y = pnp(0).Y
                Sw2.Pnt(0).Z = keLS(p + 1)

                Sw2.Pnt(1).X = pnp(3).X
                Sw2.Pnt(1).Y = pnp(3).Y
                Sw2.Pnt(1).Z = keLS(p + 1)

                Sw2.Pnt(2).X = pnp(4).X
                Sw2.Pnt(2).Y = pnp(4).Y
                Sw2.Pnt(2).Z = keLS(p + 1)

                Sw2.Pnt(3).X = pnp(7).X
                Sw2.Pnt(3).Y = pnp(7).Y
                Sw2.Pnt(3).Z = keLS(p + 1)

                Sw2.length = keLS(p) - keLS(p + 1)
                Sw2.hk = Houkou.xy_z
                Sw2.LayerNo = LayNo + p
                Sw2.cR = -1
                Sw2.cG = -1
                Sw2.cB = -1
                Sw2.cA = -1
                If Sw2.length > 0.000001 Then
                    Plt.Item.Add(Sw2)
                End If

                ' The high-Y trapezoid strip.
                Dim Sw3 As CSwept34
                Sw3 = New CSwept34
                Sw3.nPnt = 4
                Sw3.Pnt(0).X = pnp(4).X
                Sw3.Pnt(0).Y = pnp(4).Y
                Sw3.Pnt(0).Z = keLS(p + 1)

                Sw3.Pnt(1).X = pnp(5).X
                Sw3.Pnt(1).Y = pnp(5).Y
                Sw3.Pnt(1).Z = keLS(p + 1)

                Sw3.Pnt(2).X = pnp(6).X
                Sw3.Pnt(2).Y = pnp(6).Y
                Sw3.Pnt(2).Z = keLS(p + 1)

                Sw3.Pnt(3).X = pnp(7).X
                Sw3.Pnt(3).Y = pnp(7).Y
                Sw3.Pnt(3).Z = keLS(p + 1)

                Sw3.length = keLS(p) - keLS(p + 1)
                Sw3.hk = Houkou.xy_z
                Sw3.LayerNo = LayNo + p
                Sw3.cR = -1
                Sw3.cG = -1
                Sw3.cB = -1
                Sw3.cA = -1
                If Sw3.length > 0.000001 Then
                    Plt.Item.Add(Sw3)
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' Returns the points of ps with near-duplicates removed, keeping the first of each group in
    ''' input order. Two points count as the same when all three coordinates differ by less than
    ''' 1e-5. The pairwise scan costs n squared comparisons, and an empty input gives an empty list.
    ''' </summary>
    Private Function Distinct_Points(ByVal ps As List(Of OpenTK.Vector3d)) As List(Of OpenTK.Vector3d)
        Dim Rps As New List(Of OpenTK.Vector3d)
        Dim exFlag As Boolean = False
        For Each p As OpenTK.Vector3d In ps
            exFlag = False
            For Each rp As OpenTK.Vector3d In Rps
                If Math.Abs(p.X - rp.X) < 0.00001 And Math.Abs(p.Y - rp.Y) < 0.00001 And Math.Abs(p.Z - rp.Z) < 0.00001 Then
                    exFlag = True
                End If
            Next
            ' A point is added only if no kept point matched it, so later near-duplicates never
            ' replace the first one.
            If exFlag = False Then Rps.Add(p)
        Next
        Distinct_Points = Rps
    End Function

End Class
