' Builds the 3D solid of a block and adds each piece as a primitive to Plt.Item. The block is a
' base slab, a vertical wall along its X-low edge, nF buttresses standing on the slab next to the
' wall, fillet haunches at their joints, an optional footing on the X-low side, and stacked cover
' layers taken from Ura. Make3DModel first writes the slope values FhSb, FhSh, HnNthB and HnNthSw
' into fields, then registers layers in Plt.Layer, then emits the pieces in a fixed order, each
' tagged with a layer number taken from gL. The derived fields are recomputed at the start of
' every call, and the same call may overwrite FTp with 3.
Imports OpenTK

''' <summary>
''' PlaceP, Name and the colour values clR, clG, clB and clA used below are not declared here and
''' come from TalbevelBlockInfo; Make3DModel overrides the base method.
''' </summary>
Public Class LBlockM
    Inherits TalbevelBlockInfo
    ''' <summary> L型ブロックの種類 </summary>
    Public LType As Integer '0:逆L型 1:正L型 2:T型 3:T型フーチングのみ，底版なし 4:L型橋台用
    ''' <summary> 前壁の幅の数（T型形成用）</summary>
    Public nF As Integer '前壁の数
    ''' <summary>
    ''' X extent of the slab measured from Xs. Xs + B is also the buttress toe and the outer edge of
    ''' every cover-layer piece; the footing, when drawn, lies outside this span on the X-low side.
    ''' </summary>
    Public B As Double '全幅
    ''' <summary>
    ''' Y extent of the slab, the wall and the footing. Far-end haunches and far-end cover pieces
    ''' are placed from PlaceP.Y + L - Ls(0) toward L, so they meet the last buttress only when L
    ''' equals 2·Ls(0) + nF·FhT + (nF−1)·Ls(1). For example, Ls = {1, 2}, FhT = 0.3 and nF = 2 give
    ''' 1 + 0.3 + 2 + 0.3 + 1 = 4.6.
    ''' </summary>
    Public L As Double '全長
    ''' <summary>
    ''' Height from PlaceP.Z to the top of the wall and buttresses, slab included; the wall and the
    ''' vertical haunches are swept H - Bp, and the first cover layer starts at PlaceP.Z + H.
    ''' </summary>
    Public H As Double '全高
    ''' <summary>
    ''' Wall thickness along X. Buttresses, haunches and cover layers all start at Xs + Sf, so Sf
    ''' shifts them even when it is too small for the wall solid itself to be drawn.
    ''' </summary>
    Public Sf As Double '直壁厚
    ''' <summary>
    ''' Slab thickness; every other part sits on PlaceP.Z + Bp, and only the slab solid is skipped
    ''' when Bp is 0.0001 or less.
    ''' </summary>
    Public Bp As Double '底版厚
    ''' <summary>
    ''' Thickness of each buttress along Y, used as its sweep length and added to Ls(1) to step to
    ''' the next buttress. Buttresses are skipped when it is 0.0001 or less, but the haunches still
    ''' use it for their spacing.
    ''' </summary>
    Public FhT As Double '前壁厚(前壁間の離隔)
    ''' <summary>
    ''' Height of the vertical step under a buttress's sloped face at x = Xs + B. When it is near
    ''' zero the slope reaches the slab, and the haunches along the buttress sides are cut to follow
    ''' it (see HnNthSw).
    ''' </summary>
    Public FhBh As Double '前壁下ハンチ高
    ''' <summary>
    ''' X length of the buttress part that runs full height from the wall face before the slope
    ''' begins; FhSb = B - Sf - FhTL is what remains for the slope.
    ''' </summary>
    Public FhTL As Double '前壁長
    ''' <summary> 前壁間隔 </summary>
    Public Ls(1) As Double '前壁間隔 1:中詰め部の前壁間隔,2:突き出しの隔壁間隔
    ''' <summary> ハンチ幅(鉛直，水平両方) </summary>
    Public Hn As Double 'ハンチ幅(鉛直，水平両方) おそらく>=0
    ''' <summary> 側面形状 1:単純形状 2:フーチング形状 3:これらに該当しない（空洞等）</summary>
    Public FTp As Integer 'フーチングの形状 付属プログラム/正L/F未記入
    ''' <summary> フーチング部の幅，高さ，被りの斜辺（上面の斜辺）（傾斜面）の水平面との角度（傾斜角）> 0.0 </summary>
    Public Fb As Double 'Fh の幅
    ''' <summary>
    ''' Footing height along Z. Fb, Fh and Fs must each exceed 0.0001, or Make3DModel drops the
    ''' footing by setting FTp to 3.
    ''' </summary>
    Public Fh As Double 'Fの高さ
    ''' <summary>
    ''' Rise of the triangle placed on top of the footing. With FTp 1 both legs are Fs long at the
    ''' body side; with FTp 2 the rise spans the whole width Fb. For Fb = 1 and Fs = 0.3 this gives
    ''' a 0.3 × 0.3 triangle or a 1 × 0.3 slope.
    ''' </summary>
    Public Fs As Double 'Fの被り部の斜辺長（上面の斜辺）（傾斜面）
    ''' <summary>
    ''' Horizontal run of a buttress's sloped face, recomputed by Make3DModel as B - Sf - FhTL; for
    ''' example, B = 3, Sf = 0.5 and FhTL = 1 give 1.5.
    ''' </summary>
    Public FhSb As Double
    ''' <summary>
    ''' Vertical rise of the sloped face, recomputed as H - Bp - FhBh; for example, H = 4, Bp = 0.5
    ''' and FhBh = 0 give 3.5. FhSb / FhSh is the slope ratio used by the haunches and the cover
    ''' layers.
    ''' </summary>
    Public FhSh As Double
    ''' <summary>
    ''' X inset of the sloped face at haunch height. It is FhSb / FhSh · Hn when FhBh is near zero
    ''' and 0 otherwise, so 1.5, 3.5 and Hn = 0.2 give about 0.086. Buttress-side haunches are
    ''' shortened by this amount, and pyramids fill the inset.
    ''' </summary>
    Public HnNthB As Double
    ''' <summary>
    ''' Set by Make3DModel to 1 when FhBh is near zero and to 0 otherwise. A value of 1 makes every
    ''' buttress-side haunch end in a pyramid under the slope instead of running straight to x = Xs
    ''' + B.
    ''' </summary>
    Public HnNthSw As Integer
    ''' <summary> 上被り面 </summary>
    Public Ura As List(Of NakaUraM) '上被り面 
    ''' <summary>
    ''' Fb, Fh and Fs default to 0, so the first Make3DModel call turns FTp into 3. All other
    ''' dimensions also stay 0, which skips every solid and leaves only the layers registered. Ura
    ''' starts as an empty list, so the loops over it run zero times.
    ''' </summary>
    Public Sub New()
        LType = 0
        nF = 1
        FTp = 1
        Fb = 0.0#
        Fh = 0.0#
        Fs = 0.0#
        Ura = New List(Of NakaUraM)
    End Sub
    ''' <summary>
    ''' Adds this block to Plt: layers go to Plt.Layer, then solids go to Plt.Item in the order
    ''' slab, wall, buttresses, vertical haunches, horizontal haunches, corner haunches, footing and
    ''' cover layers. A psFlag of 0 gives each of the seven parts its own layer, while any other
    ''' value puts all seven on one layer named Name. Cover layers always get one layer each, and
    ''' every position is absolute, offset from PlaceP.
    ''' </summary>
    Public Overrides Sub Make3DModel(Plt As AsPltParts, psFlag As Integer)
        Dim i, j, k As Integer
        ' Xs is the X-low face of the wall, Ys the running Y of the current buttress, and Pz and
        ' Zs the top and bottom of the current cover layer.
        Dim Xs, Ys, Zs, Pz As Double
        Dim gL As New List(Of Integer) 'グループ化する場合に使用する．
        Dim Nn, Nn1 As Integer
        Dim p(32) As Vector3d
        ' The sloped face of a buttress runs from (Xs + B, Bp + FhBh) up to (Xs + Sf + FhTL, H);
        ' these two values are its run and rise.
        FhSb = B - Sf - FhTL
        FhSh = H - Bp - FhBh
        ' With no step below it, the slope meets the slab. At haunch height Hn the buttress is
        ' then HnNthB short of Xs + B, so the haunch along its side must stop before reaching Xs +
        ' B.
        If Math.Abs(FhBh) < 0.0001 Then
            '傾斜が共通面なら
            HnNthB = FhSb / FhSh * Hn
            HnNthSw = 1
        Else
            '傾斜がなければ普通ハンチと考える．
            HnNthB = 0.0#
            HnNthSw = 0
        End If
        ' A footing size too small to draw turns the footing off for this call and for later
        ' calls, because FTp is a field and is not restored.
        If Fb < 0.0001 Or Fh < 0.0001 Or Fs < 0.0001 Then
            FTp = 3
        End If
        ' A footing pushes the whole body Fb along +X, and the footing itself occupies PlaceP.X to
        ' PlaceP.X + Fb. FTp values below 3 other than 1 and 2 shift the body but draw no footing.
        If FTp < 3 Then
            Xs = PlaceP.X + Fb
        Else
            Xs = PlaceP.X
        End If
        ' Layer numbers continue from the current count, so the first new layer is Nn + 1; Nn1,
        ' the block count, is passed to every new CLayer.
        Nn = Plt.Layer.Count
        Nn1 = Plt.Block.Count
        ' gL holds one layer number per part: indices 0 to 6 for the seven fixed parts and 7
        ' onward for the cover layers, and all later code reads layer numbers only through gL. For
        ' example, Nn = 10 with two cover layers gives 11 to 17 for the parts and 18 and 19 for
        ' the cover layers.
        If psFlag = 0 Then
            For j = 1 To 7
                gL.Add(Nn + j)
            Next j
            For j = 1 To Ura.Count
                gL.Add(Nn + 7 + j)
            Next j
            Plt.Layer.Add(New CLayer(gL.Item(0), "底版", Nn1, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(gL.Item(1), "前壁", Nn1, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(gL.Item(2), "扶壁", Nn1, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(gL.Item(3), "鉛直ハンチ", Nn1, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(gL.Item(4), "水平ハンチ", Nn1, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(gL.Item(5), "隅角ハンチ", Nn1, clR, clG, clB, clA))
            Plt.Layer.Add(New CLayer(gL.Item(6), "フーチング", Nn1, clR, clG, clB, clA))
            ' Cover layers carry their own name and colour from Ura(j) instead of the block's
            ' clR–clA.
            For j = 0 To Ura.Count - 1
                Plt.Layer.Add(New CLayer(gL.Item(7 + j), Ura(j).Name, Nn1, Ura(j).R, Ura(j).G, Ura(j).B, Ura(j).A))
            Next j
            '*************************************************************
        Else
            '*************************************************************
            For j = 1 To 7
                ' All seven parts get the same number Nn + 1, so only one layer, named Name, is
                ' created for them. Cover layers follow from Nn + 2; for example, Nn = 10 gives 11
                ' for the parts and 12 and 13 for two cover layers.
                gL.Add(Nn + 1)
            Next j
            For j = 1 To Ura.Count
                gL.Add(Nn + 1 + j)
            Next j
            Plt.Layer.Add(New CLayer(gL.Item(0), Name, Nn1, clR, clG, clB, clA))
            For j = 0 To Ura.Count - 1
                Plt.Layer.Add(New CLayer(gL.Item(7 + j), Ura(j).Name, Nn1, Ura(j).R, Ura(j).G, Ura(j).B, Ura(j).A))
            Next j
        End If
        ' i holds the layer number of the part being built and is reloaded from gL before each
        ' part.
        i = gL.Item(0)
        ' 底版
        If Bp > 0.0001 Then
            ' Slab: a B × L rectangle at PlaceP.Z, starting at Xs so it lies beside the footing,
            ' profiled in XY and swept Bp along +Z.
            Dim obj As New CSwept34
            obj.nPnt = 4
            obj.Pnt(0).X = Xs
            obj.Pnt(0).Y = PlaceP.Y
            obj.Pnt(0).Z = PlaceP.Z
            obj.Pnt(1).X = obj.Pnt(0).X + B
            obj.Pnt(1).Y = obj.Pnt(0).Y
            obj.Pnt(1).Z = obj.Pnt(0).Z
            obj.Pnt(2).X = obj.Pnt(1).X
            obj.Pnt(2).Y = obj.Pnt(1).Y + L
            obj.Pnt(2).Z = obj.Pnt(0).Z
            obj.Pnt(3).X = obj.Pnt(0).X
            obj.Pnt(3).Y = obj.Pnt(2).Y
            obj.Pnt(3).Z = obj.Pnt(0).Z
            obj.length = Bp
            obj.hk = Houkou.xy_z
            obj.LayerNo = i
            obj.cR = -1
            obj.cG = -1
            obj.cB = -1
            obj.cA = -1
            Plt.Item.Add(obj)
        End If
        ' 前壁
        i = gL.Item(1)
        ' Wall: an Sf × L rectangle on the slab top, swept up H - Bp so it reaches the full height
        ' H.
        If Sf > 0.0001 Then
            Dim obj As New CSwept34
            obj.nPnt = 4
            obj.Pnt(0).X = Xs
            obj.Pnt(0).Y = PlaceP.Y
            obj.Pnt(0).Z = PlaceP.Z + Bp
            obj.Pnt(1).X = obj.Pnt(0).X + Sf
            obj.Pnt(1).Y = obj.Pnt(0).Y
            obj.Pnt(1).Z = obj.Pnt(0).Z
            obj.Pnt(2).X = obj.Pnt(1).X
            obj.Pnt(2).Y = obj.Pnt(1).Y + L
            obj.Pnt(2).Z = obj.Pnt(0).Z
            obj.Pnt(3).X = obj.Pnt(0).X
            obj.Pnt(3).Y = obj.Pnt(2).Y
            obj.Pnt(3).Z = obj.Pnt(0).Z
            obj.length = H - Bp
            obj.hk = Houkou.xy_z
            obj.LayerNo = i
            obj.cR = -1
            obj.cG = -1
            obj.cB = -1
            obj.cA = -1
            Plt.Item.Add(obj)
        End If
        ' 扶壁
        i = gL.Item(2)
        ' The first buttress starts Ls(0) from PlaceP.Y, and Ys then advances by FhT + Ls(1) per
        ' buttress. Buttress j therefore spans PlaceP.Y + Ls(0) + j·(FhT + Ls(1)) plus FhT; Ls =
        ' {1, 2} and FhT = 0.3 give [1, 1.3] and [3.3, 3.6].
        If FhT > 0.0001 Then
            Ys = PlaceP.Y + Ls(0)
            For j = 0 To nF - 1
                '上面・奥面
                Dim obj1 As New CSwept34
                ' Full-height part: X from Xs + Sf to Xs + Sf + FhTL, Z from the slab top to H,
                ' profiled in XZ at Ys and swept FhT along Y.
                obj1.nPnt = 4
                obj1.Pnt(0).X = Xs + Sf
                obj1.Pnt(0).Y = Ys
                obj1.Pnt(0).Z = PlaceP.Z + Bp
                obj1.Pnt(1).X = obj1.Pnt(0).X + FhTL
                obj1.Pnt(1).Y = obj1.Pnt(0).Y
                obj1.Pnt(1).Z = obj1.Pnt(0).Z
                obj1.Pnt(2).X = obj1.Pnt(1).X
                obj1.Pnt(2).Y = obj1.Pnt(0).Y
                obj1.Pnt(2).Z = PlaceP.Z + H
                obj1.Pnt(3).X = obj1.Pnt(0).X
                obj1.Pnt(3).Y = obj1.Pnt(0).Y
                obj1.Pnt(3).Z = obj1.Pnt(2).Z
                obj1.length = FhT
                obj1.hk = Houkou.xz_y
                obj1.LayerNo = i
                obj1.cR = -1
                obj1.cG = -1
                obj1.cB = -1
                obj1.cA = -1
                Plt.Item.Add(obj1)
                '傾斜面
                Dim obj2 As New CSwept34
                ' Right triangle beyond FhTL whose hypotenuse is the sloped face, running from (Xs
                ' + B, Bp + FhBh) up to (Xs + Sf + FhTL, H).
                obj2.nPnt = 3
                obj2.Pnt(0).X = Xs + Sf + FhTL
                obj2.Pnt(0).Y = Ys
                obj2.Pnt(0).Z = PlaceP.Z + Bp + FhBh
                obj2.Pnt(1).X = Xs + B
                obj2.Pnt(1).Y = obj2.Pnt(0).Y
                obj2.Pnt(1).Z = obj2.Pnt(0).Z
                obj2.Pnt(2).X = obj2.Pnt(0).X
                obj2.Pnt(2).Y = obj2.Pnt(0).Y
                obj2.Pnt(2).Z = PlaceP.Z + H
                obj2.length = FhT
                obj2.hk = Houkou.xz_y
                obj2.LayerNo = i
                obj2.cR = -1
                obj2.cG = -1
                obj2.cB = -1
                obj2.cA = -1
                Plt.Item.Add(obj2)
                ' The step under the slope is a solid only when FhBh has height. It is a rectangle
                ' from Xs + Sf + FhTL to Xs + B, rising FhBh from the slab top.
                If FhBh > 0.0001 Then
                    '縦面
                    Dim obj3 As New CSwept34
                    obj3.nPnt = 4
                    obj3.Pnt(0).X = Xs + Sf + FhTL
                    obj3.Pnt(0).Y = Ys
                    obj3.Pnt(0).Z = PlaceP.Z + Bp
                    obj3.Pnt(1).X = Xs + B
                    obj3.Pnt(1).Y = obj3.Pnt(0).Y
                    obj3.Pnt(1).Z = obj3.Pnt(0).Z
                    obj3.Pnt(2).X = obj3.Pnt(1).X
                    obj3.Pnt(2).Y = obj3.Pnt(0).Y
                    obj3.Pnt(2).Z = PlaceP.Z + Bp + FhBh
                    obj3.Pnt(3).X = obj3.Pnt(0).X
                    obj3.Pnt(3).Y = obj3.Pnt(0).Y
                    obj3.Pnt(3).Z = obj3.Pnt(2).Z
                    obj3.length = FhT
                    obj3.hk = Houkou.xz_y
                    obj3.LayerNo = i
                    obj3.cR = -1
                    obj3.cG = -1
                    obj3.cB = -1
                    obj3.cA = -1
                    Plt.Item.Add(obj3)
                End If
                Ys = Ys + Ls(1) + FhT
            Next j
        End If
        ' 鉛直ハンチ面
        i = gL.Item(3)
        ' Vertical haunches are right triangles of leg Hn in the corners that each buttress face
        ' forms with the wall face x = Xs + Sf, swept the full wall height H - Bp. The near one
        ' points to -Y from Ys and the far one to +Y from Ys + FhT.
        If Hn > 0.0001 Then
            Ys = PlaceP.Y + Ls(0)
            For j = 0 To nF - 1
                Dim obj1 As New CSwept34
                obj1.nPnt = 3
                obj1.Pnt(0).X = Xs + Sf
                obj1.Pnt(0).Y = Ys
                obj1.Pnt(0).Z = PlaceP.Z + Bp
                obj1.Pnt(1).X = obj1.Pnt(0).X
                obj1.Pnt(1).Y = obj1.Pnt(0).Y - Hn
                obj1.Pnt(1).Z = obj1.Pnt(0).Z
                obj1.Pnt(2).X = obj1.Pnt(0).X + Hn
                obj1.Pnt(2).Y = obj1.Pnt(0).Y
                obj1.Pnt(2).Z = obj1.Pnt(0).Z
                obj1.length = H - Bp
                obj1.hk = Houkou.xy_z
                obj1.LayerNo = i
                obj1.cR = -1
                obj1.cG = -1
                obj1.cB = -1
                obj1.cA = -1
                Plt.Item.Add(obj1)
                Dim obj2 As New CSwept34
                obj2.nPnt = 3
                obj2.Pnt(0).X = Xs + Sf
                obj2.Pnt(0).Y = Ys + FhT
                obj2.Pnt(0).Z = PlaceP.Z + Bp
                obj2.Pnt(1).X = obj2.Pnt(0).X + Hn
                obj2.Pnt(1).Y = obj2.Pnt(0).Y
                obj2.Pnt(1).Z = obj2.Pnt(0).Z
                obj2.Pnt(2).X = obj2.Pnt(0).X
                obj2.Pnt(2).Y = obj2.Pnt(0).Y + Hn
                obj2.Pnt(2).Z = obj2.Pnt(0).Z
                obj2.length = H - Bp
                obj2.hk = Houkou.xy_z
                obj2.LayerNo = i
                obj2.cR = -1
                obj2.cG = -1
                obj2.cB = -1
                obj2.cA = -1
                Plt.Item.Add(obj2)
                Ys = Ys + Ls(1) + FhT
            Next j
        End If
        ' 水平(奥)ハンチ面
        i = gL.Item(4)
        ' Horizontal haunches between wall and slab are triangles of leg Hn in XZ, swept along Y.
        ' Each is shortened by Hn where it meets a vertical haunch, so the near piece covers
        ' PlaceP.Y to PlaceP.Y + Ls(0) - Hn and the far piece covers the last Ls(0) - Hn up to
        ' PlaceP.Y + L.
        If Hn > 0.0001 Then
            Dim obj1 As New CSwept34
            obj1.nPnt = 3
            obj1.Pnt(0).X = Xs + Sf
            obj1.Pnt(0).Y = PlaceP.Y
            obj1.Pnt(0).Z = PlaceP.Z + Bp
            obj1.Pnt(1).X = obj1.Pnt(0).X + Hn
            obj1.Pnt(1).Y = obj1.Pnt(0).Y
            obj1.Pnt(1).Z = obj1.Pnt(0).Z
            obj1.Pnt(2).X = obj1.Pnt(0).X
            obj1.Pnt(2).Y = obj1.Pnt(0).Y
            obj1.Pnt(2).Z = obj1.Pnt(0).Z + Hn
            obj1.length = Ls(0) - Hn
            obj1.hk = Houkou.xz_y
            obj1.LayerNo = i
            obj1.cR = -1
            obj1.cG = -1
            obj1.cB = -1
            obj1.cA = -1
            Plt.Item.Add(obj1)
            Dim obj2 As New CSwept34
            obj2.nPnt = 3
            obj2.Pnt(0).X = Xs + Sf
            obj2.Pnt(0).Y = PlaceP.Y + L - Ls(0) + Hn
            obj2.Pnt(0).Z = PlaceP.Z + Bp
            obj2.Pnt(1).X = obj2.Pnt(0).X + Hn
            obj2.Pnt(1).Y = obj2.Pnt(0).Y
            obj2.Pnt(1).Z = obj2.Pnt(0).Z
            obj2.Pnt(2).X = obj2.Pnt(0).X
            obj2.Pnt(2).Y = obj2.Pnt(0).Y
            obj2.Pnt(2).Z = obj2.Pnt(0).Z + Hn
            obj2.length = Ls(0) - Hn
            obj2.hk = Houkou.xz_y
            obj2.LayerNo = i
            obj2.cR = -1
            obj2.cG = -1
            obj2.cB = -1
            obj2.cA = -1
            Plt.Item.Add(obj2)
            ' The gap after the first buttress loses Hn at both ends, hence Ls(1) - 2·Hn; for
            ' example, Ls(1) = 2 and Hn = 0.2 give 1.6.
            If nF > 1 Then
                Dim obj3 As New CSwept34
                obj3.nPnt = 3
                obj3.Pnt(0).X = Xs + Sf
                obj3.Pnt(0).Y = PlaceP.Y + Ls(0) + FhT + Hn
                obj3.Pnt(0).Z = PlaceP.Z + Bp
                obj3.Pnt(1).X = obj3.Pnt(0).X + Hn
                obj3.Pnt(1).Y = obj3.Pnt(0).Y
                obj3.Pnt(1).Z = obj3.Pnt(0).Z
                obj3.Pnt(2).X = obj3.Pnt(0).X
                obj3.Pnt(2).Y = obj3.Pnt(0).Y
                obj3.Pnt(2).Z = obj3.Pnt(0).Z + Hn
                obj3.length = Ls(1) - Hn * 2.0#
                obj3.hk = Houkou.xz_y
                obj3.LayerNo = i
                obj3.cR = -1
                obj3.cG = -1
                obj3.cB = -1
                obj3.cA = -1
                Plt.Item.Add(obj3)
            End If
        End If
        ' Haunches between the slab and the side faces of each buttress share the
        ' horizontal-haunch layer. They are YZ triangles starting at Xs + Sf + Hn, just past the
        ' corner haunch, and they are swept along +X for B - Sf - Hn - HnNthB, ending where the
        ' slope comes down to haunch height.
        i = gL.Item(4)
        If Hn > 0.0001 Then
            Ys = PlaceP.Y + Ls(0)
            For j = 0 To nF - 1
                Dim obj1 As New CSwept34
                obj1.nPnt = 3
                obj1.Pnt(0).X = Xs + Sf + Hn
                obj1.Pnt(0).Y = Ys
                obj1.Pnt(0).Z = PlaceP.Z + Bp
                obj1.Pnt(1).X = obj1.Pnt(0).X
                obj1.Pnt(1).Y = obj1.Pnt(0).Y - Hn
                obj1.Pnt(1).Z = obj1.Pnt(0).Z
                obj1.Pnt(2).X = obj1.Pnt(0).X
                obj1.Pnt(2).Y = obj1.Pnt(0).Y
                obj1.Pnt(2).Z = obj1.Pnt(0).Z + Hn
                obj1.length = B - Sf - Hn - HnNthB
                obj1.hk = Houkou.yz_x
                obj1.LayerNo = i
                obj1.cR = -1
                obj1.cG = -1
                obj1.cB = -1
                obj1.cA = -1
                Plt.Item.Add(obj1)
                Dim obj2 As New CSwept34
                obj2.nPnt = 3
                obj2.Pnt(0).X = Xs + Sf + Hn
                obj2.Pnt(0).Y = Ys + FhT
                obj2.Pnt(0).Z = PlaceP.Z + Bp
                obj2.Pnt(1).X = obj2.Pnt(0).X
                obj2.Pnt(1).Y = obj2.Pnt(0).Y
                obj2.Pnt(1).Z = obj2.Pnt(0).Z + Hn
                obj2.Pnt(2).X = obj2.Pnt(0).X
                obj2.Pnt(2).Y = obj2.Pnt(0).Y + Hn
                obj2.Pnt(2).Z = obj2.Pnt(0).Z
                obj2.length = B - Sf - Hn - HnNthB
                obj2.hk = Houkou.yz_x
                obj2.LayerNo = i
                obj2.cR = -1
                obj2.cG = -1
                obj2.cB = -1
                obj2.cA = -1
                Plt.Item.Add(obj2)
                ' When the slope meets the slab, the last HnNthB of the haunch is a pyramid. Its
                ' base is an HnNthB × Hn rectangle on the slab against the buttress face, and its
                ' apex sits Hn up at x = Xs + B - HnNthB, so the haunch tapers to an edge at Xs +
                ' B.
                If HnNthSw = 1 Then
                    Dim obj3 As New CPyramid4
                    obj3.Pnt(0).X = Xs + B - HnNthB
                    obj3.Pnt(0).Y = Ys
                    obj3.Pnt(0).Z = PlaceP.Z + Bp
                    obj3.Pnt(1).X = obj3.Pnt(0).X + HnNthB
                    obj3.Pnt(1).Y = obj3.Pnt(0).Y
                    obj3.Pnt(1).Z = obj3.Pnt(0).Z
                    obj3.Pnt(2).X = obj3.Pnt(1).X
                    obj3.Pnt(2).Y = obj3.Pnt(0).Y - Hn
                    obj3.Pnt(2).Z = obj3.Pnt(0).Z
                    obj3.Pnt(3).X = obj3.Pnt(0).X
                    obj3.Pnt(3).Y = obj3.Pnt(2).Y
                    obj3.Pnt(3).Z = obj3.Pnt(0).Z
                    obj3.Pnt(4).X = obj3.Pnt(0).X
                    obj3.Pnt(4).Y = obj3.Pnt(0).Y
                    obj3.Pnt(4).Z = obj3.Pnt(0).Z + Hn
                    obj3.LayerNo = i
                    obj3.cR = -1
                    obj3.cG = -1
                    obj3.cB = -1
                    obj3.cA = -1
                    Plt.Item.Add(obj3)
                    Dim obj4 As New CPyramid4
                    obj4.Pnt(0).X = Xs + B - HnNthB
                    obj4.Pnt(0).Y = Ys + FhT
                    obj4.Pnt(0).Z = PlaceP.Z + Bp
                    obj4.Pnt(1).X = obj4.Pnt(0).X
                    obj4.Pnt(1).Y = obj4.Pnt(0).Y + Hn
                    obj4.Pnt(1).Z = obj4.Pnt(0).Z
                    obj4.Pnt(2).X = obj4.Pnt(1).X + HnNthB
                    obj4.Pnt(2).Y = obj4.Pnt(1).Y
                    obj4.Pnt(2).Z = obj4.Pnt(0).Z
                    obj4.Pnt(3).X = obj4.Pnt(2).X
                    obj4.Pnt(3).Y = obj4.Pnt(0).Y
                    obj4.Pnt(3).Z = obj4.Pnt(0).Z
                    obj4.Pnt(4).X = obj4.Pnt(0).X
                    obj4.Pnt(4).Y = obj4.Pnt(0).Y
                    obj4.Pnt(4).Z = obj4.Pnt(0).Z + Hn
                    obj4.LayerNo = i
                    obj4.cR = -1
                    obj4.cG = -1
                    obj4.cB = -1
                    obj4.cA = -1
                    Plt.Item.Add(obj4)
                End If
                Ys = Ys + Ls(1) + FhT
            Next j
        End If
        ' 隅角ハンチ
        i = gL.Item(5)
        ' Corner haunches fill the Hn-sized cube where the wall, the slab and a buttress face
        ' meet, joining the ends of the vertical haunch and the two horizontal haunches. There is
        ' one CPyramid4 per buttress face, and all five of its points lie in that cube.
        If Hn > 0.0001 Then
            Ys = PlaceP.Y + Ls(0)
            For j = 0 To nF - 1
                Dim obj3 As New CPyramid4
                obj3.Pnt(0).X = Xs + Sf
                obj3.Pnt(0).Y = Ys - Hn
                obj3.Pnt(0).Z = PlaceP.Z + Bp
                obj3.Pnt(1).X = obj3.Pnt(0).X
                obj3.Pnt(1).Y = obj3.Pnt(0).Y
                obj3.Pnt(1).Z = obj3.Pnt(0).Z + Hn
                obj3.Pnt(2).X = obj3.Pnt(1).X + Hn
                obj3.Pnt(2).Y = obj3.Pnt(0).Y + Hn
                obj3.Pnt(2).Z = obj3.Pnt(1).Z
                obj3.Pnt(3).X = obj3.Pnt(2).X
                obj3.Pnt(3).Y = obj3.Pnt(2).Y
                obj3.Pnt(3).Z = obj3.Pnt(0).Z
                obj3.Pnt(4).X = obj3.Pnt(2).X
                obj3.Pnt(4).Y = obj3.Pnt(0).Y
                obj3.Pnt(4).Z = obj3.Pnt(0).Z
                obj3.LayerNo = i
                obj3.cR = -1
                obj3.cG = -1
                obj3.cB = -1
                obj3.cA = -1
                Plt.Item.Add(obj3)
                Dim obj4 As New CPyramid4
                obj4.Pnt(0).X = Xs + Sf + Hn
                obj4.Pnt(0).Y = Ys + FhT
                obj4.Pnt(0).Z = PlaceP.Z + Bp
                obj4.Pnt(1).X = obj4.Pnt(0).X
                obj4.Pnt(1).Y = obj4.Pnt(0).Y
                obj4.Pnt(1).Z = obj4.Pnt(0).Z + Hn
                obj4.Pnt(2).X = obj4.Pnt(1).X - Hn
                obj4.Pnt(2).Y = obj4.Pnt(1).Y + Hn
                obj4.Pnt(2).Z = obj4.Pnt(1).Z
                obj4.Pnt(3).X = obj4.Pnt(2).X
                obj4.Pnt(3).Y = obj4.Pnt(2).Y
                obj4.Pnt(3).Z = obj4.Pnt(0).Z
                obj4.Pnt(4).X = obj4.Pnt(0).X
                obj4.Pnt(4).Y = obj4.Pnt(3).Y
                obj4.Pnt(4).Z = obj4.Pnt(0).Z
                obj4.LayerNo = i
                obj4.cR = -1
                obj4.cG = -1
                obj4.cB = -1
                obj4.cA = -1
                Plt.Item.Add(obj4)
                Ys = Ys + Ls(1) + FhT
            Next j
        End If
        ' フーチング
        i = gL.Item(6)
        ' The footing is an Fb × Fh rectangle in XZ at PlaceP.X, swept the full length L along Y,
        ' with a triangle on top; an FTp of 3 from the size check skips both.
        If FTp = 1 Or FTp = 2 Then
            Dim obj1 As New CSwept34
            obj1.nPnt = 4
            obj1.Pnt(0).X = PlaceP.X
            obj1.Pnt(0).Y = PlaceP.Y
            obj1.Pnt(0).Z = PlaceP.Z
            obj1.Pnt(1).X = obj1.Pnt(0).X + Fb
            obj1.Pnt(1).Y = obj1.Pnt(0).Y
            obj1.Pnt(1).Z = obj1.Pnt(0).Z
            obj1.Pnt(2).X = obj1.Pnt(1).X
            obj1.Pnt(2).Y = obj1.Pnt(0).Y
            obj1.Pnt(2).Z = obj1.Pnt(0).Z + Fh
            obj1.Pnt(3).X = obj1.Pnt(0).X
            obj1.Pnt(3).Y = obj1.Pnt(0).Y
            obj1.Pnt(3).Z = obj1.Pnt(2).Z
            obj1.length = L
            obj1.hk = Houkou.xz_y
            obj1.LayerNo = i
            obj1.cR = -1
            obj1.cG = -1
            obj1.cB = -1
            obj1.cA = -1
            Plt.Item.Add(obj1)
            Dim obj2 As New CSwept34
            obj2.nPnt = 3
            ' FTp 1 places a right triangle with both legs Fs against the body at x = PlaceP.X +
            ' Fb; FTp 2 stretches the same rise Fs across the whole width Fb.
            If FTp = 1 Then
                obj2.Pnt(0).X = PlaceP.X + Fb - Fs
                obj2.Pnt(0).Y = PlaceP.Y
                obj2.Pnt(0).Z = PlaceP.Z + Fh
                obj2.Pnt(1).X = obj2.Pnt(0).X + Fs
                obj2.Pnt(1).Y = obj2.Pnt(0).Y
                obj2.Pnt(1).Z = obj2.Pnt(0).Z
                obj2.Pnt(2).X = obj2.Pnt(1).X
                obj2.Pnt(2).Y = obj2.Pnt(0).Y
                obj2.Pnt(2).Z = obj2.Pnt(0).Z + Fs
            Else
                obj2.Pnt(0).X = PlaceP.X
                obj2.Pnt(0).Y = PlaceP.Y
                obj2.Pnt(0).Z = PlaceP.Z + Fh
                obj2.Pnt(1).X = obj2.Pnt(0).X + Fb
                obj2.Pnt(1).Y = obj2.Pnt(0).Y
                obj2.Pnt(1).Z = obj2.Pnt(0).Z
                obj2.Pnt(2).X = obj2.Pnt(1).X
                obj2.Pnt(2).Y = obj2.Pnt(0).Y
                obj2.Pnt(2).Z = obj2.Pnt(0).Z + Fs
            End If
            obj2.length = L
            obj2.hk = Houkou.xz_y
            obj2.LayerNo = i
            obj2.cR = -1
            obj2.cG = -1
            obj2.cB = -1
            obj2.cA = -1
            Plt.Item.Add(obj2)
        End If
        ' From here on Nn no longer holds the layer count; it is reused as the point count of the
        ' profile for the bay between buttresses.
        Nn = 0
        ' p is scratch storage for every cover-layer piece; each piece rewrites the entries it
        ' reads before using them.
        For j = 0 To 32
            p(j) = New Vector3d
        Next j
        ' Cover layer j goes on layer gL(7) + j, which equals gL(7 + j) because the cover-layer
        ' numbers were added consecutively.
        If Ura.Count > 0 Then i = gL.Item(7)
        ' Cover layers stack downward from the top: layer j spans Zs = Pz - SlT(0) up to Pz, and
        ' Pz becomes Zs at the end of each pass. With the top at 4 and SlT(0) values of 0.5 and
        ' 0.7, the layers span 3.5–4 and 2.8–3.5.
        Pz = PlaceP.Z + H
        For j = 0 To Ura.Count - 1 '上被りパラメタ
            Zs = Pz - Ura(j).SlT(0)
            ' Plan of the near-end bay: from the wall face Xs + Sf to Xs + B, and from PlaceP.Y to
            ' the first buttress at Ls(0), with the wall-side corner cut by the vertical haunch.
            ' The plan has five points.
            p(0).X = Xs + Sf
            p(0).Y = PlaceP.Y
            p(0).Z = Pz
            p(1).X = Xs + B
            p(1).Y = p(0).Y
            p(1).Z = p(0).Z
            p(2).X = p(1).X
            p(2).Y = p(0).Y + Ls(0)
            p(2).Z = p(0).Z
            p(3).X = p(0).X + Hn
            p(3).Y = p(2).Y
            p(3).Z = p(0).Z
            p(4).X = p(0).X
            p(4).Y = p(3).Y - Hn
            p(4).Z = p(0).Z
            Dim LL As Double
            ' Above the haunch top PlaceP.Z + Bp + Hn, the layer is a plain prism of depth Pz -
            ' Zs. If the layer reaches below, only the part down to the haunch top is swept here,
            ' and Max keeps LL at zero when Pz is already below that level. For example, a haunch
            ' top of 0.7, Pz = 1.0 and Zs = 0.4 give LL = 0.3.
            If (Zs < PlaceP.Z + Bp + Hn) Then '高さ
                LL = Math.Max(0.0#, Pz - (PlaceP.Z + Bp + Hn))
            Else
                LL = Pz - Zs
            End If
            ' Profile points are given at z = 0 with Location.Z = Pz, and the length is passed as
            ' -LL so the sweep runs from the layer top downward.
            Dim PP1 As New CSweptN
            PP1.nPnt = 5
            PP1.Pnt.Clear()
            For k = 0 To 4
                PP1.Pnt.Add(New Vector3d(p(k).X, p(k).Y, 0.0))
            Next k
            PP1.Location.X = 0.0
            PP1.Location.Y = 0.0
            PP1.Location.Z = Pz
            ' A sweep of zero height is not added. This happens when the layer has no thickness or
            ' its top already sits at or below the haunch top.
            If Math.Abs(LL) < 0.00001 Then
            Else
                PP1.Length = -LL
                PP1.hk = Houkou.xy_z
                PP1.LayerNo = i + j
                PP1.cR = -1
                PP1.cG = -1
                PP1.cB = -1
                PP1.cA = -1
                Plt.Item.Add(PP1)
            End If
            ' When the layer crosses the haunch top, the band from the haunch top down to
            ' the slab top PlaceP.Z + Bp is filled completely, whatever the value of Zs.
            If (Zs < PlaceP.Z + Bp + Hn) AndAlso (Pz >= PlaceP.Z + Bp + Hn) Then
                ' The band below the haunch top follows the haunch shape. p(0)–p(4) lie on the
                ' haunch top, and p(5)–p(8) lie on the slab top at x = Xs + Sf + Hn and x = Xs +
                ' B.
                p(0).X = Xs + Sf
                p(0).Y = PlaceP.Y
                p(0).Z = PlaceP.Z + Bp + Hn
                p(1).X = p(0).X
                p(1).Y = p(0).Y + Ls(0) - Hn
                p(1).Z = p(0).Z
                p(2).X = p(0).X + Hn
                p(2).Y = p(1).Y + Hn
                p(2).Z = p(0).Z
                p(3).X = Xs + B
                p(3).Y = p(2).Y
                p(3).Z = p(0).Z
                p(4).X = p(3).X
                p(4).Y = p(0).Y
                p(4).Z = p(0).Z
                p(5).X = p(2).X
                p(5).Y = p(0).Y
                p(5).Z = PlaceP.Z + Bp
                p(6).X = p(5).X
                p(6).Y = p(1).Y
                p(6).Z = p(5).Z
                p(7).X = p(3).X
                p(7).Y = p(1).Y
                p(7).Z = p(5).Z
                p(8).X = p(7).X
                p(8).Y = p(0).Y
                p(8).Z = p(5).Z
                ' The first prism covers Y from PlaceP.Y to Ls(0) - Hn. It lies between the sloped
                ' haunch face p(0)–p(1)–p(6)–p(5) and the end face at Xs + B, given as 8 points
                ' forming two 4-point faces (mPnt 4).
                Dim obj1 As New CPrism34
                obj1.Pnt(0).X = p(0).X
                obj1.Pnt(0).Y = p(0).Y
                obj1.Pnt(0).Z = p(0).Z
                obj1.Pnt(1).X = p(1).X
                obj1.Pnt(1).Y = p(1).Y
                obj1.Pnt(1).Z = p(1).Z
                obj1.Pnt(2).X = p(6).X
                obj1.Pnt(2).Y = p(6).Y
                obj1.Pnt(2).Z = p(6).Z
                obj1.Pnt(3).X = p(5).X
                obj1.Pnt(3).Y = p(5).Y
                obj1.Pnt(3).Z = p(5).Z
                obj1.Pnt(4).X = p(4).X
                obj1.Pnt(4).Y = p(4).Y
                obj1.Pnt(4).Z = p(4).Z
                obj1.Pnt(5).X = p(7).X
                obj1.Pnt(5).Y = p(7).Y
                obj1.Pnt(5).Z = p(4).Z
                obj1.Pnt(6).X = p(7).X
                obj1.Pnt(6).Y = p(7).Y
                obj1.Pnt(6).Z = p(7).Z
                obj1.Pnt(7).X = p(8).X
                obj1.Pnt(7).Y = p(8).Y
                obj1.Pnt(7).Z = p(8).Z
                obj1.nPnt = 8
                obj1.mPnt = 4
                obj1.LayerNo = i + j
                obj1.cR = -1
                obj1.cG = -1
                obj1.cB = -1
                obj1.cA = -1
                Plt.Item.Add(obj1)
                ' The second prism covers the last Hn before the buttress, between two triangular
                ' faces (mPnt 3): one along the corner haunch and one at Xs + B.
                Dim obj2 As New CPrism34
                obj2.Pnt(0).X = p(1).X
                obj2.Pnt(0).Y = p(1).Y
                obj2.Pnt(0).Z = p(1).Z
                obj2.Pnt(1).X = p(2).X
                obj2.Pnt(1).Y = p(2).Y
                obj2.Pnt(1).Z = p(2).Z
                obj2.Pnt(2).X = p(6).X
                obj2.Pnt(2).Y = p(6).Y
                obj2.Pnt(2).Z = p(6).Z
                obj2.Pnt(3).X = p(7).X
                obj2.Pnt(3).Y = p(7).Y
                obj2.Pnt(3).Z = p(4).Z
                obj2.Pnt(4).X = p(3).X
                obj2.Pnt(4).Y = p(3).Y
                obj2.Pnt(4).Z = p(3).Z
                obj2.Pnt(5).X = p(7).X
                obj2.Pnt(5).Y = p(7).Y
                obj2.Pnt(5).Z = p(7).Z
                obj2.nPnt = 6
                obj2.mPnt = 3
                obj2.LayerNo = i + j
                obj2.cR = -1
                obj2.cG = -1
                obj2.cB = -1
                obj2.cA = -1
                Plt.Item.Add(obj2)
                ' When the slope meets the slab, a tetrahedron at x = Xs + B against the first
                ' buttress's near face completes the band where the buttress-side haunch tapers.
                ' It spans HnNthB in X and Hn in Y and Z.
                If HnNthSw = 1 Then
                    p(0).X = Xs + B
                    p(0).Y = PlaceP.Y + Ls(0) - Hn
                    p(0).Z = PlaceP.Z + Bp
                    p(1).X = p(0).X
                    p(1).Y = p(0).Y + Hn
                    p(1).Z = p(0).Z
                    p(2).X = p(0).X
                    p(2).Y = p(1).Y
                    p(2).Z = p(0).Z + Hn
                    p(3).X = p(0).X - HnNthB
                    p(3).Y = p(1).Y
                    p(3).Z = p(2).Z
                    Dim obj3 As New CPyramid3
                    obj3.Pnt(0).X = p(0).X
                    obj3.Pnt(0).Y = p(0).Y
                    obj3.Pnt(0).Z = p(0).Z
                    obj3.Pnt(1).X = p(1).X
                    obj3.Pnt(1).Y = p(1).Y
                    obj3.Pnt(1).Z = p(1).Z
                    obj3.Pnt(2).X = p(2).X
                    obj3.Pnt(2).Y = p(2).Y
                    obj3.Pnt(2).Z = p(2).Z
                    obj3.Pnt(3).X = p(3).X
                    obj3.Pnt(3).Y = p(3).Y
                    obj3.Pnt(3).Z = p(3).Z
                    obj3.LayerNo = i + j
                    obj3.cR = -1
                    obj3.cG = -1
                    obj3.cB = -1
                    obj3.cA = -1
                    Plt.Item.Add(obj3)
                End If
            End If
            '出隅側面2
            p(0).X = Xs + Sf
            ' The far-end bay mirrors the near-end one in Y, running from PlaceP.Y + L back to L -
            ' Ls(0), with the same height rule and the same band pieces.
            p(0).Y = PlaceP.Y + L
            p(0).Z = Pz
            p(1).X = p(0).X
            p(1).Y = p(0).Y - Ls(0) + Hn
            p(1).Z = p(0).Z
            p(2).X = p(1).X + Hn
            p(2).Y = p(1).Y - Hn
            p(2).Z = p(0).Z
            p(3).X = Xs + B
            p(3).Y = p(2).Y
            p(3).Z = p(0).Z
            p(4).X = p(3).X
            p(4).Y = p(0).Y
            p(4).Z = p(0).Z
            If (Zs < PlaceP.Z + Bp + Hn) Then '高さ
                LL = Math.Max(0.0#, Pz - (PlaceP.Z + Bp + Hn))
            Else
                LL = Pz - Zs
            End If
            Dim PP2 As New CSweptN
            PP2.nPnt = 5
            PP2.Pnt.Clear()
            For k = 0 To 4
                PP2.Pnt.Add(New Vector3d(p(k).X, p(k).Y, 0.0))
            Next k
            PP2.Location.X = 0.0
            PP2.Location.Y = 0.0
            PP2.Location.Z = Pz
            If Math.Abs(LL) < 0.00001 Then
            Else
                PP2.Length = -LL
                PP2.hk = Houkou.xy_z
                PP2.LayerNo = i + j
                PP2.cR = -1
                PP2.cG = -1
                PP2.cB = -1
                PP2.cA = -1
                Plt.Item.Add(PP2)
            End If
            ' In the far-end band, p(1) and p(6) sit at L - Ls(0) + Hn, where the far-end wall
            ' haunch begins, and p(2) sits on the last buttress's far face.
            If (Zs < PlaceP.Z + Bp + Hn) AndAlso (Pz >= PlaceP.Z + Bp + Hn) Then
                p(0).X = Xs + Sf
                p(0).Y = PlaceP.Y + L
                p(0).Z = PlaceP.Z + Bp + Hn
                p(1).X = p(0).X
                p(1).Y = p(0).Y - Ls(0) + Hn
                p(1).Z = p(0).Z
                p(2).X = p(1).X + Hn
                p(2).Y = p(1).Y - Hn
                p(2).Z = p(0).Z
                p(3).X = Xs + B
                p(3).Y = p(2).Y
                p(3).Z = p(0).Z
                p(4).X = p(3).X
                p(4).Y = p(0).Y
                p(4).Z = p(0).Z
                p(5).X = p(2).X
                p(5).Y = p(0).Y
                p(5).Z = PlaceP.Z + Bp
                p(6).X = p(5).X
                p(6).Y = p(1).Y
                p(6).Z = p(5).Z
                p(7).X = p(3).X
                p(7).Y = p(1).Y
                p(7).Z = p(5).Z
                p(8).X = p(7).X
                p(8).Y = p(0).Y
                p(8).Z = p(5).Z
                Dim obj1 As New CPrism34
                obj1.Pnt(0).X = p(1).X
                obj1.Pnt(0).Y = p(1).Y
                obj1.Pnt(0).Z = p(1).Z
                obj1.Pnt(1).X = p(0).X
                obj1.Pnt(1).Y = p(0).Y
                obj1.Pnt(1).Z = p(0).Z
                obj1.Pnt(2).X = p(5).X
                obj1.Pnt(2).Y = p(5).Y
                obj1.Pnt(2).Z = p(5).Z
                obj1.Pnt(3).X = p(6).X
                obj1.Pnt(3).Y = p(6).Y
                obj1.Pnt(3).Z = p(6).Z
                obj1.Pnt(4).X = p(7).X
                obj1.Pnt(4).Y = p(7).Y
                obj1.Pnt(4).Z = p(4).Z
                obj1.Pnt(5).X = p(4).X
                obj1.Pnt(5).Y = p(4).Y
                obj1.Pnt(5).Z = p(4).Z
                obj1.Pnt(6).X = p(8).X
                obj1.Pnt(6).Y = p(8).Y
                obj1.Pnt(6).Z = p(8).Z
                obj1.Pnt(7).X = p(7).X
                obj1.Pnt(7).Y = p(7).Y
                obj1.Pnt(7).Z = p(7).Z
                obj1.nPnt = 8
                obj1.mPnt = 4
                obj1.LayerNo = i + j
                obj1.cR = -1
                obj1.cG = -1
                obj1.cB = -1
                obj1.cA = -1
                Plt.Item.Add(obj1)
                Dim obj2 As New CPrism34
                obj2.Pnt(0).X = p(1).X
                obj2.Pnt(0).Y = p(1).Y
                obj2.Pnt(0).Z = p(1).Z
                obj2.Pnt(1).X = p(6).X
                obj2.Pnt(1).Y = p(6).Y
                obj2.Pnt(1).Z = p(6).Z
                obj2.Pnt(2).X = p(2).X
                obj2.Pnt(2).Y = p(2).Y
                obj2.Pnt(2).Z = p(2).Z
                obj2.Pnt(3).X = p(7).X
                obj2.Pnt(3).Y = p(7).Y
                obj2.Pnt(3).Z = p(4).Z
                obj2.Pnt(4).X = p(7).X
                obj2.Pnt(4).Y = p(7).Y
                obj2.Pnt(4).Z = p(7).Z
                obj2.Pnt(5).X = p(3).X
                obj2.Pnt(5).Y = p(3).Y
                obj2.Pnt(5).Z = p(3).Z
                obj2.nPnt = 6
                obj2.mPnt = 3
                obj2.LayerNo = i + j
                obj2.cR = -1
                obj2.cG = -1
                obj2.cB = -1
                obj2.cA = -1
                Plt.Item.Add(obj2)
                ' Tetrahedron at Xs + B against the last buttress's far face, spanning Y from L -
                ' Ls(0) to L - Ls(0) + Hn.
                If HnNthSw = 1 Then
                    p(0).X = Xs + B
                    p(0).Y = PlaceP.Y + L - Ls(0) + Hn
                    p(0).Z = PlaceP.Z + Bp
                    p(1).X = p(0).X
                    p(1).Y = p(0).Y - Hn
                    p(1).Z = p(0).Z
                    p(2).X = p(0).X
                    p(2).Y = p(1).Y
                    p(2).Z = p(0).Z + Hn
                    p(3).X = p(0).X - HnNthB
                    p(3).Y = p(1).Y
                    p(3).Z = p(2).Z
                    Dim obj3 As New CPyramid3
                    obj3.Pnt(0).X = p(0).X
                    obj3.Pnt(0).Y = p(0).Y
                    obj3.Pnt(0).Z = p(0).Z
                    obj3.Pnt(1).X = p(2).X
                    obj3.Pnt(1).Y = p(2).Y
                    obj3.Pnt(1).Z = p(2).Z
                    obj3.Pnt(2).X = p(1).X
                    obj3.Pnt(2).Y = p(1).Y
                    obj3.Pnt(2).Z = p(1).Z
                    obj3.Pnt(3).X = p(3).X
                    obj3.Pnt(3).Y = p(3).Y
                    obj3.Pnt(3).Z = p(3).Z
                    obj3.LayerNo = i + j
                    obj3.cR = -1
                    obj3.cG = -1
                    obj3.cB = -1
                    obj3.cA = -1
                    Plt.Item.Add(obj3)
                End If
            End If
            ' The bay between buttresses is covered only when nF is exactly 2. Its plan is a
            ' hexagon from Xs + Sf + Hn to Xs + B, Ls(1) long in Y, whose two wall-side corners
            ' are cut by the vertical haunches of both buttresses.
            If nF = 2 Then
                p(0).X = Xs + Sf + Hn
                p(0).Y = PlaceP.Y + Ls(0) + FhT
                p(0).Z = Pz
                p(1).X = Xs + B
                p(1).Y = p(0).Y
                p(1).Z = p(0).Z
                p(2).X = p(1).X
                p(2).Y = p(1).Y + Ls(1)
                p(2).Z = p(0).Z
                p(3).X = p(0).X
                p(3).Y = p(2).Y
                p(3).Z = p(0).Z
                p(4).X = p(3).X - Hn
                p(4).Y = p(3).Y - Hn
                p(4).Z = p(0).Z
                p(5).X = p(4).X
                p(5).Y = p(0).Y + Hn
                p(5).Z = p(0).Z
                Nn = 6
                If (Zs < PlaceP.Z + Bp + Hn) Then '高さ
                    LL = Math.Max(0.0#, Pz - (PlaceP.Z + Bp + Hn))
                Else
                    LL = Pz - Zs
                End If
                Dim PP3 As New CSweptN
                PP3.nPnt = Nn
                PP3.Pnt.Clear()
                For k = 0 To Nn - 1
                    PP3.Pnt.Add(New Vector3d(p(k).X, p(k).Y, 0.0))
                Next k
                PP3.Location.X = 0.0
                PP3.Location.Y = 0.0
                PP3.Location.Z = Pz
                If Math.Abs(LL) < 0.00001 Then
                Else
                    PP3.Length = -LL
                    PP3.hk = Houkou.xy_z '底面をはかる
                    PP3.LayerNo = i + j
                    PP3.cR = -1
                    PP3.cG = -1
                    PP3.cB = -1
                    PP3.cA = -1
                    Plt.Item.Add(PP3)
                End If
                ' With a haunch at both ends of this bay, the band needs three prisms: the middle
                ' part along the wall haunch and a triangular wedge at each buttress face.
                ' Tetrahedra are added at both buttress toes when HnNthSw is 1.
                If (Zs < PlaceP.Z + Bp + Hn) AndAlso (Pz >= PlaceP.Z + Bp + Hn) Then
                    p(0).X = Xs + Sf
                    p(0).Y = PlaceP.Y + Ls(0) + FhT + Hn
                    p(0).Z = PlaceP.Z + Bp + Hn
                    p(1).X = p(0).X + Hn
                    p(1).Y = p(0).Y - Hn
                    p(1).Z = p(0).Z
                    p(2).X = Xs + B
                    p(2).Y = p(1).Y
                    p(2).Z = p(0).Z
                    p(3).X = p(2).X
                    p(3).Y = p(2).Y + Ls(1)
                    p(3).Z = p(0).Z
                    p(4).X = p(1).X
                    p(4).Y = p(3).Y
                    p(4).Z = p(0).Z
                    p(5).X = p(0).X
                    p(5).Y = p(3).Y - Hn
                    p(5).Z = p(0).Z
                    p(6).X = p(1).X
                    p(6).Y = p(0).Y
                    p(6).Z = PlaceP.Z + Bp
                    p(7).X = p(2).X
                    p(7).Y = p(0).Y
                    p(7).Z = p(6).Z
                    p(8).X = p(3).X
                    p(8).Y = p(5).Y
                    p(8).Z = p(6).Z
                    p(9).X = p(4).X
                    p(9).Y = p(5).Y
                    p(9).Z = p(6).Z
                    Dim obj1 As New CPrism34
                    obj1.Pnt(0).X = p(0).X
                    obj1.Pnt(0).Y = p(0).Y
                    obj1.Pnt(0).Z = p(0).Z
                    obj1.Pnt(1).X = p(5).X
                    obj1.Pnt(1).Y = p(5).Y
                    obj1.Pnt(1).Z = p(5).Z
                    obj1.Pnt(2).X = p(9).X
                    obj1.Pnt(2).Y = p(9).Y
                    obj1.Pnt(2).Z = p(9).Z
                    obj1.Pnt(3).X = p(6).X
                    obj1.Pnt(3).Y = p(6).Y
                    obj1.Pnt(3).Z = p(6).Z
                    obj1.Pnt(4).X = p(7).X
                    obj1.Pnt(4).Y = p(7).Y
                    obj1.Pnt(4).Z = p(0).Z
                    obj1.Pnt(5).X = p(8).X
                    obj1.Pnt(5).Y = p(8).Y
                    obj1.Pnt(5).Z = p(0).Z
                    obj1.Pnt(6).X = p(8).X
                    obj1.Pnt(6).Y = p(8).Y
                    obj1.Pnt(6).Z = p(8).Z
                    obj1.Pnt(7).X = p(7).X
                    obj1.Pnt(7).Y = p(7).Y
                    obj1.Pnt(7).Z = p(7).Z
                    obj1.nPnt = 8
                    obj1.mPnt = 4
                    obj1.LayerNo = i + j
                    obj1.cR = -1
                    obj1.cG = -1
                    obj1.cB = -1
                    obj1.cA = -1
                    Plt.Item.Add(obj1)
                    Dim obj2 As New CPrism34
                    obj2.Pnt(0).X = p(0).X
                    obj2.Pnt(0).Y = p(0).Y
                    obj2.Pnt(0).Z = p(0).Z
                    obj2.Pnt(1).X = p(6).X
                    obj2.Pnt(1).Y = p(6).Y
                    obj2.Pnt(1).Z = p(6).Z
                    obj2.Pnt(2).X = p(1).X
                    obj2.Pnt(2).Y = p(1).Y
                    obj2.Pnt(2).Z = p(1).Z
                    obj2.Pnt(3).X = p(7).X
                    obj2.Pnt(3).Y = p(7).Y
                    obj2.Pnt(3).Z = p(0).Z
                    obj2.Pnt(4).X = p(7).X
                    obj2.Pnt(4).Y = p(7).Y
                    obj2.Pnt(4).Z = p(7).Z
                    obj2.Pnt(5).X = p(2).X
                    obj2.Pnt(5).Y = p(2).Y
                    obj2.Pnt(5).Z = p(2).Z
                    obj2.nPnt = 6
                    obj2.mPnt = 3
                    obj2.LayerNo = i + j
                    obj2.cR = -1
                    obj2.cG = -1
                    obj2.cB = -1
                    obj2.cA = -1
                    Plt.Item.Add(obj2)
                    Dim obj3 As New CPrism34
                    obj3.Pnt(0).X = p(5).X
                    obj3.Pnt(0).Y = p(5).Y
                    obj3.Pnt(0).Z = p(5).Z
                    obj3.Pnt(1).X = p(4).X
                    obj3.Pnt(1).Y = p(4).Y
                    obj3.Pnt(1).Z = p(4).Z
                    obj3.Pnt(2).X = p(9).X
                    obj3.Pnt(2).Y = p(9).Y
                    obj3.Pnt(2).Z = p(9).Z
                    obj3.Pnt(3).X = p(8).X
                    obj3.Pnt(3).Y = p(8).Y
                    obj3.Pnt(3).Z = p(0).Z
                    obj3.Pnt(4).X = p(3).X
                    obj3.Pnt(4).Y = p(3).Y
                    obj3.Pnt(4).Z = p(3).Z
                    obj3.Pnt(5).X = p(8).X
                    obj3.Pnt(5).Y = p(8).Y
                    obj3.Pnt(5).Z = p(8).Z
                    obj3.nPnt = 6
                    obj3.mPnt = 3
                    obj3.LayerNo = i + j
                    obj3.cR = -1
                    obj3.cG = -1
                    obj3.cB = -1
                    obj3.cA = -1
                    Plt.Item.Add(obj3)
                    ' One tetrahedron per buttress face bounding the bay, at Y = Ls(0) + FhT and
                    ' Ls(0) + FhT + Ls(1), each inset HnNthB from Xs + B.
                    If HnNthSw = 1 Then
                        p(0).X = Xs + B
                        p(0).Y = PlaceP.Y + Ls(0) + FhT + Hn
                        p(0).Z = PlaceP.Z + Bp
                        p(1).X = p(0).X
                        p(1).Y = p(0).Y - Hn
                        p(1).Z = p(0).Z
                        p(2).X = p(0).X
                        p(2).Y = p(1).Y
                        p(2).Z = p(0).Z + Hn
                        p(3).X = p(0).X - HnNthB
                        p(3).Y = p(1).Y
                        p(3).Z = p(2).Z
                        Dim obj4 As New CPyramid3
                        obj4.Pnt(0).X = p(0).X
                        obj4.Pnt(0).Y = p(0).Y
                        obj4.Pnt(0).Z = p(0).Z
                        obj4.Pnt(1).X = p(2).X
                        obj4.Pnt(1).Y = p(2).Y
                        obj4.Pnt(1).Z = p(2).Z
                        obj4.Pnt(2).X = p(1).X
                        obj4.Pnt(2).Y = p(1).Y
                        obj4.Pnt(2).Z = p(1).Z
                        obj4.Pnt(3).X = p(3).X
                        obj4.Pnt(3).Y = p(3).Y
                        obj4.Pnt(3).Z = p(3).Z
                        obj4.LayerNo = i + j
                        obj4.cR = -1
                        obj4.cG = -1
                        obj4.cB = -1
                        obj4.cA = -1
                        Plt.Item.Add(obj4)
                        p(0).X = Xs + B
                        p(0).Y = PlaceP.Y + Ls(0) + FhT + Ls(1) - Hn
                        p(0).Z = PlaceP.Z + Bp
                        p(1).X = p(0).X
                        p(1).Y = p(0).Y + Hn
                        p(1).Z = p(0).Z
                        p(2).X = p(0).X
                        p(2).Y = p(1).Y
                        p(2).Z = p(0).Z + Hn
                        p(3).X = p(0).X - HnNthB
                        p(3).Y = p(1).Y
                        p(3).Z = p(2).Z
                        Dim obj5 As New CPyramid3
                        obj5.Pnt(0).X = p(0).X
                        obj5.Pnt(0).Y = p(0).Y
                        obj5.Pnt(0).Z = p(0).Z
                        obj5.Pnt(1).X = p(1).X
                        obj5.Pnt(1).Y = p(1).Y
                        obj5.Pnt(1).Z = p(1).Z
                        obj5.Pnt(2).X = p(2).X
                        obj5.Pnt(2).Y = p(2).Y
                        obj5.Pnt(2).Z = p(2).Z
                        obj5.Pnt(3).X = p(3).X
                        obj5.Pnt(3).Y = p(3).Y
                        obj5.Pnt(3).Z = p(3).Z
                        obj5.LayerNo = i + j
                        obj5.cR = -1
                        obj5.cG = -1
                        obj5.cB = -1
                        obj5.cA = -1
                        Plt.Item.Add(obj5)
                    End If
                End If
            End If
            ' When the layer reaches above the slope bottom PlaceP.Z + H - FhSh, it also fills the
            ' wedge between each buttress's sloped face and the plane x = Xs + B, FhT thick in Y.
            If Pz > PlaceP.Z + H - FhSh Then
                Dim HnN1 As Double
                ' HnN1 and HnN2 are the wedge widths at Pz and at Zs; the width grows linearly
                ' from 0 at the slope bottom to FhSb at H. For example, FhSb = 1.5, FhSh = 3.5, Pz
                ' at H and Zs 0.7 below it give 1.5 and 1.5 - 1.5/3.5·0.7 = 1.2.
                HnN1 = FhSb - FhSb / FhSh * (PlaceP.Z + H - Pz)
                Dim HnN2 As Double
                HnN2 = FhSb - FhSb / FhSh * (PlaceP.Z + H - Zs)
                Ys = PlaceP.Y + Ls(0)
                For k = 0 To nF - 1
                    ' If the layer reaches below the slope bottom, the wedge section is a triangle
                    ' ending at the slope bottom; otherwise it is a trapezoid between Pz and Zs.
                    If Zs <= PlaceP.Z + H - FhSh Then
                        p(0).X = Xs + B
                        p(0).Y = Ys
                        p(0).Z = Pz
                        p(1).X = p(0).X - HnN1
                        p(1).Y = Ys
                        p(1).Z = p(0).Z
                        p(2).X = p(0).X
                        p(2).Y = Ys
                        p(2).Z = PlaceP.Z + H - FhSh
                        ' The triangle is closed by the vertical x = Xs + B, running from Pz down
                        ' to the slope bottom.
                        Dim obj4 As New CSwept34
                        obj4.nPnt = 3
                        obj4.Pnt(0).X = p(0).X
                        obj4.Pnt(0).Y = p(0).Y
                        obj4.Pnt(0).Z = p(0).Z
                        obj4.Pnt(1).X = p(1).X
                        obj4.Pnt(1).Y = p(1).Y
                        obj4.Pnt(1).Z = p(1).Z
                        obj4.Pnt(2).X = p(2).X
                        obj4.Pnt(2).Y = p(2).Y
                        obj4.Pnt(2).Z = p(2).Z

                        obj4.length = FhT
                        obj4.hk = Houkou.xz_y
                        obj4.LayerNo = i + j
                        obj4.cR = -1
                        obj4.cG = -1
                        obj4.cB = -1
                        obj4.cA = -1
                        Plt.Item.Add(obj4)
                    Else
                        ' The trapezoid runs in X from Xs + B - HnN1 at Pz to Xs + B - HnN2 at Zs
                        ' and is closed by x = Xs + B.
                        p(0).X = Xs + B
                        p(0).Y = Ys
                        p(0).Z = Pz
                        p(1).X = p(0).X - HnN1
                        p(1).Y = Ys
                        p(1).Z = p(0).Z
                        p(2).X = p(0).X - HnN2
                        p(2).Y = Ys
                        p(2).Z = Zs
                        p(3).X = p(0).X
                        p(3).Y = Ys
                        p(3).Z = p(2).Z
                        Dim obj4 As New CSwept34
                        obj4.nPnt = 4
                        obj4.Pnt(0).X = p(0).X
                        obj4.Pnt(0).Y = p(0).Y
                        obj4.Pnt(0).Z = p(0).Z
                        obj4.Pnt(1).X = p(1).X
                        obj4.Pnt(1).Y = p(1).Y
                        obj4.Pnt(1).Z = p(1).Z
                        obj4.Pnt(2).X = p(2).X
                        obj4.Pnt(2).Y = p(2).Y
                        obj4.Pnt(2).Z = p(2).Z
                        obj4.Pnt(3).X = p(3).X
                        obj4.Pnt(3).Y = p(3).Y
                        obj4.Pnt(3).Z = p(3).Z
                        obj4.length = FhT
                        obj4.hk = Houkou.xz_y
                        obj4.LayerNo = i + j
                        obj4.cR = -1
                        obj4.cG = -1
                        obj4.cB = -1
                        obj4.cA = -1
                        Plt.Item.Add(obj4)
                    End If
                    Ys = Ys + FhT + Ls(1)
                Next k
            End If
            ' The next cover layer starts where this one ended.
            Pz = Zs
        Next j
    End Sub

End Class
