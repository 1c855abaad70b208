' Turns the block list the user edits into 3D model objects and shows the result. Button1_Click
' runs the flow in order: ControlToData saves the open input tab into the selected block,
' DataToModel rebuilds ModelData.Item one entry per block, and ModelErrorCheck fills ErrorLayer
' with one flag per block. Create3DModel then builds geometry into an AsPltParts for every block
' not flagged. State is shared through form-level fields (BlockNo, EmptyNameFlag, ErrorLayer,
' errorMB, partSplitFlag and the view flags), so these methods must be called in that order.
' Create3DModelOB and ModelErrorCheckOB do the same work for the single block at BlockNo.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the tab now shown in Panel1 into the block at BlockNo, picking the editor by block
    ''' type and by Panel1.Tag. Only the TabPage1 handlers carry the name, so only they refresh the
    ''' tree node and check for an empty name. EmptyNameFlag is reset here and set to 1 on an empty
    ''' name; Button1_Click reads it to cancel the build.
    ''' </summary>
    Public Sub ControlToData()
        EmptyNameFlag = 0
        If TypeOf TALBEVELData.bi(BlockNo) Is Caisson Then
            If Panel1.Tag = "TabPage1" Then
                CaissonForm.ControlToData_CK(TALBEVELData.bi(BlockNo))
                ' The tree node takes the new name before the empty check, so a cleared name
                ' already shows as a blank node when the error is raised.
                TreeView1.Nodes(0).Nodes(BlockNo).Text = TALBEVELData.bi(BlockNo).Name
                If TALBEVELData.bi(BlockNo).Name = Nothing Or TALBEVELData.bi(BlockNo).Name = "" Then
                    EmptyNameFlag = 1
                    ' Returning here keeps EmptyNameFlag at 1 for the caller; nothing else is left
                    ' to copy for this block.
                    Exit Sub
                End If
            ElseIf Panel1.Tag = "TabPage2" Then
                CaissonForm.ControlToData_CS(TALBEVELData.bi(BlockNo))
            ElseIf Panel1.Tag = "TabPage3" Then
                CaissonForm.ControlToData_H(TALBEVELData.bi(BlockNo))
            ElseIf Panel1.Tag = "TabPage4" Then
                CaissonForm.ControlToData_F(TALBEVELData.bi(BlockNo))
            ElseIf Panel1.Tag = "TabPage5" Then
                CaissonForm.ControlToData_N(TALBEVELData.bi(BlockNo))
            End If
        ElseIf TypeOf TALBEVELData.bi(BlockNo) Is LBlock Then
            If Panel1.Tag = "TabPage1" Then
                LBlockForm.ControlToData_LBK(TALBEVELData.bi(BlockNo))
                TreeView1.Nodes(0).Nodes(BlockNo).Text = TALBEVELData.bi(BlockNo).Name
                If TALBEVELData.bi(BlockNo).Name = Nothing Or TALBEVELData.bi(BlockNo).Name = "" Then
                    EmptyNameFlag = 1
                    Exit Sub
                End If
            ElseIf Panel1.Tag = "TabPage2" Then
                LBlockForm.ControlToData_F(TALBEVELData.bi(BlockNo))
            ElseIf Panel1.Tag = "TabPage3" Then
                LBlockForm.ControlToData_U(TALBEVELData.bi(BlockNo))
            End If
        ElseIf TypeOf TALBEVELData.bi(BlockNo) Is SLBlock Then
            If Panel1.Tag = "TabPage1" Then
                SLBlockForm.ControlToData_SLBK(TALBEVELData.bi(BlockNo))
                TreeView1.Nodes(0).Nodes(BlockNo).Text = TALBEVELData.bi(BlockNo).Name
                If TALBEVELData.bi(BlockNo).Name = Nothing Or TALBEVELData.bi(BlockNo).Name = "" Then
                    EmptyNameFlag = 1
                    Exit Sub
                End If
            ElseIf Panel1.Tag = "TabPage2" Then
                SLBlockForm.ControlToData_U(TALBEVELData.bi(BlockNo))
            End If
        ElseIf TypeOf TALBEVELData.bi(BlockNo) Is ArbBlock Then
            If Panel1.Tag = "TabPage1" Then
                ArbBlockForm.ControlToData_ABK(TALBEVELData.bi(BlockNo))
                TreeView1.Nodes(0).Nodes(BlockNo).Text = TALBEVELData.bi(BlockNo).Name
                If TALBEVELData.bi(BlockNo).Name = Nothing Or TALBEVELData.bi(BlockNo).Name = "" Then
                    EmptyNameFlag = 1
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds ModelData.Item from scratch, translating each input block into its model class.
    ''' Each ModelData.Item(i) is read back right after its Add, which relies on every earlier block
    ''' having added exactly one item, so model index i matches block index i. Create3DModel and
    ''' Create3DModelOB depend on that match.
    ''' </summary>
    Public Sub DataToModel()
        Dim CaissonDT As Caisson
        Dim LBlockDT As LBlock
        Dim SLBlockDT As SLBlock
        Dim ArbBlockDT As ArbBlock
        Dim CaissonMD As CaissonM
        Dim LBlockMD As LBlockM
        Dim SLBlockMD As SLBlockM
        Dim ArbBlockMD As ArbBlockM

        ModelData.Item.Clear()
        For i As Integer = 0 To TALBEVELData.bi.Count - 1
            If TypeOf TALBEVELData.bi(i) Is Caisson Then
                ModelData.Item.Add(New CaissonM)
                ' Reads back the item that was just added at index i, typed as CaissonM, so its
                ' fields can be filled.
                CaissonMD = ModelData.Item(i)
                CaissonDT = TALBEVELData.bi(i)
                CaissonMD.CaissonType = 0
                CaissonMD.Tp = 2
                CaissonMD.Name = CaissonDT.Name
                CaissonMD.B = CaissonDT.CK.B
                CaissonMD.Sf = CaissonDT.CK.Sf
                CaissonMD.Sb = CaissonDT.CK.Sb
                CaissonMD.Kl = CaissonDT.CK.Kb
                CaissonMD.L = CaissonDT.CK.L
                CaissonMD.Sl = CaissonDT.CK.Sl
                CaissonMD.Sr = CaissonDT.CK.Sr
                CaissonMD.Kb = CaissonDT.CK.Kl
                CaissonMD.H = CaissonDT.CK.H
                CaissonMD.Bp = CaissonDT.CK.Bp
                CaissonMD.Hn = CaissonDT.CK.Hn
                CaissonMD.clR = CaissonDT.clR
                CaissonMD.clG = CaissonDT.clG
                CaissonMD.clB = CaissonDT.clB
                CaissonMD.clA = CaissonDT.clA
                CaissonMD.PlaceP.X = CaissonDT.PlaceX
                CaissonMD.PlaceP.Y = CaissonDT.PlaceY
                CaissonMD.PlaceP.Z = CaissonDT.PlaceZ
                CaissonMD.nB = CaissonDT.CS.nB
                CaissonMD.nL = CaissonDT.CS.nL
                ' Bs and Ls are cleared and then copied element by element, so the model gets its
                ' own lists rather than sharing the input lists.
                CaissonMD.Bs.Clear()
                For j As Integer = 0 To CaissonDT.CS.Bs.Count - 1
                    CaissonMD.Bs.Add(CaissonDT.CS.Bs(j))
                Next
                CaissonMD.Ls.Clear()
                For j As Integer = 0 To CaissonDT.CS.Ls.Count - 1
                    CaissonMD.Ls.Add(CaissonDT.CS.Ls(j))
                Next
                ' Three KakufukuInp entries are always added, but only index 2 is filled, and only
                ' when KHSw is 1. Otherwise all three keep their constructor defaults.
                CaissonMD.KfHm.Add(New KakufukuInp)
                CaissonMD.KfHm.Add(New KakufukuInp)
                CaissonMD.KfHm.Add(New KakufukuInp)
                If CaissonDT.H.KHSw = 1 Then
                    CaissonMD.KfHm(2).Sf = CaissonDT.H.Sf
                    CaissonMD.KfHm(2).Sb = CaissonDT.H.Sb
                    CaissonMD.KfHm(2).Sl = CaissonDT.H.Sl
                    CaissonMD.KfHm(2).Sr = CaissonDT.H.Sr
                    CaissonMD.KfHm(2).Kl = CaissonDT.H.Kl
                    CaissonMD.KfHm(2).Kb = CaissonDT.H.Kb
                    CaissonMD.KfHm(2).S = CaissonDT.H.S
                    CaissonMD.KfHm(2).H = CaissonDT.H.H
                    CaissonMD.KfHm(2).Z = CaissonDT.H.Z
                    CaissonMD.HmKSw = CaissonDT.H.HmKSw
                    ' When HmKSw is 1, HmKL takes the Z just copied into KfHm(2). Otherwise HmKL
                    ' is left as the model's default.
                    If CaissonMD.HmKSw = 1 Then
                        CaissonMD.HmKL = CaissonMD.KfHm(2).Z
                    End If
                End If
                ' FTp is raised by one on the way into the model, so a stored 0 becomes 1 and a
                ' stored 2 becomes 3. LBlock does the same.
                CaissonMD.FTp = CaissonDT.F.FTp + 1
                CaissonMD.Fb = CaissonDT.F.Fb
                CaissonMD.Fh = CaissonDT.F.Fh
                CaissonMD.Fs = CaissonDT.F.Fs
                ' Each NZ entry becomes a NakaUraM with its own SlT list and RGBA colour. An empty
                ' NZ leaves Naka empty.
                For j As Integer = 0 To CaissonDT.N.NZ.Count - 1
                    CaissonMD.Naka.Add(New NakaUraM)
                    CaissonMD.Naka(j).Name = CaissonDT.N.NZ(j).Name
                    For k As Integer = 0 To CaissonDT.N.NZ(j).SlT.Count - 1
                        CaissonMD.Naka(j).SlT.Add(CaissonDT.N.NZ(j).SlT(k))
                    Next
                    CaissonMD.Naka(j).R = CaissonDT.N.NZ(j).R
                    CaissonMD.Naka(j).G = CaissonDT.N.NZ(j).G
                    CaissonMD.Naka(j).B = CaissonDT.N.NZ(j).B
                    CaissonMD.Naka(j).A = CaissonDT.N.NZ(j).A
                Next
                ' All six slit switches start at 0. The loops below then give each side one empty
                ' Kaikoubu list per division.
                CaissonMD.SlitSfSw = 0
                CaissonMD.SlitSbSw = 0
                CaissonMD.SlitSlSw = 0
                CaissonMD.SlitSrSw = 0
                CaissonMD.SlitKlSw = 0
                CaissonMD.SlitKbSw = 0
                ' Sl, Sr and Kb get nB lists, while Sf, Sb and Kl get nL lists. For example, nB=3
                ' and nL=2 give three empty lists each to SlitSl, SlitSr and SlitKb, and two each
                ' to SlitSf, SlitSb and SlitKl.
                For j As Integer = 0 To CaissonMD.nB - 1
                    CaissonMD.SlitSl.Add(New List(Of Kaikoubu))
                    CaissonMD.SlitSr.Add(New List(Of Kaikoubu))
                    CaissonMD.SlitKb.Add(New List(Of Kaikoubu))
                Next
                For j As Integer = 0 To CaissonMD.nL - 1
                    CaissonMD.SlitSf.Add(New List(Of Kaikoubu))
                    CaissonMD.SlitSb.Add(New List(Of Kaikoubu))
                    CaissonMD.SlitKl.Add(New List(Of Kaikoubu))
                Next
            ElseIf TypeOf TALBEVELData.bi(i) Is LBlock Then
                ModelData.Item.Add(New LBlockM)
                LBlockMD = ModelData.Item(i)
                LBlockDT = TALBEVELData.bi(i)
                LBlockMD.Tp = 5
                LBlockMD.Name = LBlockDT.Name
                LBlockMD.B = LBlockDT.LBK.B
                LBlockMD.Sf = LBlockDT.LBK.Sf
                LBlockMD.L = LBlockDT.LBK.L
                LBlockMD.H = LBlockDT.LBK.H
                LBlockMD.Bp = LBlockDT.LBK.Bp
                LBlockMD.Hn = LBlockDT.LBK.Hn
                LBlockMD.FhBh = LBlockDT.LBK.FhBh
                LBlockMD.FhTL = LBlockDT.LBK.FhTL
                LBlockMD.FhT = LBlockDT.LBK.FhT
                LBlockMD.nF = LBlockDT.LBK.nF
                ' Ls(1) depends on nF. It is LBK.Ls minus FhT when nF is 2, and minus FhT alone
                ' otherwise. Writing Ls(0) and Ls(1) by index requires LBlockM to start with at
                ' least two slots.
                If LBlockDT.LBK.nF = 2 Then
                    LBlockMD.Ls(1) = LBlockDT.LBK.Ls - LBlockMD.FhT
                Else
                    LBlockMD.Ls(1) = -LBlockMD.FhT
                End If
                ' Ls(0) is half of what L leaves after Ls(1), minus FhT. With L=10, FhT=1 and nF=2
                ' with LBK.Ls=4: Ls(1)=3 and Ls(0)=(10-3)/2-1=2.5. With nF=1: Ls(1)=-1 and
                ' Ls(0)=(10+1)/2-1=4.5.
                LBlockMD.Ls(0) = (LBlockMD.L - LBlockMD.Ls(1)) / 2 - LBlockMD.FhT
                LBlockMD.clR = LBlockDT.clR
                LBlockMD.clG = LBlockDT.clG
                LBlockMD.clB = LBlockDT.clB
                LBlockMD.clA = LBlockDT.clA
                LBlockMD.PlaceP.X = LBlockDT.PlaceX
                LBlockMD.PlaceP.Y = LBlockDT.PlaceY
                LBlockMD.PlaceP.Z = LBlockDT.PlaceZ
                LBlockMD.FTp = LBlockDT.F.FTp + 1
                LBlockMD.Fb = LBlockDT.F.Fb
                LBlockMD.Fh = LBlockDT.F.Fh
                LBlockMD.Fs = LBlockDT.F.Fs
                For j As Integer = 0 To LBlockDT.U.NZ.Count - 1
                    LBlockMD.Ura.Add(New NakaUraM)
                    LBlockMD.Ura(j).Name = LBlockDT.U.NZ(j).Name
                    For k As Integer = 0 To LBlockDT.U.NZ(j).SlT.Count - 1
                        LBlockMD.Ura(j).SlT.Add(LBlockDT.U.NZ(j).SlT(k))
                    Next
                    LBlockMD.Ura(j).R = LBlockDT.U.NZ(j).R
                    LBlockMD.Ura(j).G = LBlockDT.U.NZ(j).G
                    LBlockMD.Ura(j).B = LBlockDT.U.NZ(j).B
                    LBlockMD.Ura(j).A = LBlockDT.U.NZ(j).A
                Next
            ElseIf TypeOf TALBEVELData.bi(i) Is SLBlock Then
                ModelData.Item.Add(New SLBlockM)
                SLBlockMD = ModelData.Item(i)
                SLBlockDT = TALBEVELData.bi(i)
                SLBlockMD.Tp = 5
                SLBlockMD.Name = SLBlockDT.Name
                SLBlockMD.B = SLBlockDT.SLBK.B
                SLBlockMD.Sf = SLBlockDT.SLBK.Sf
                SLBlockMD.SfVh = SLBlockDT.SLBK.SfVh
                SLBlockMD.SfSb = SLBlockDT.SLBK.SfSb
                SLBlockMD.L = SLBlockDT.SLBK.L
                SLBlockMD.H = SLBlockDT.SLBK.H
                SLBlockMD.Bp = SLBlockDT.SLBK.Bp
                SLBlockMD.Hn = SLBlockDT.SLBK.Hn
                SLBlockMD.FhSh = SLBlockDT.SLBK.FhSh
                SLBlockMD.FhSb = SLBlockDT.SLBK.FhSb
                SLBlockMD.FhT = SLBlockDT.SLBK.FhT
                ' Half of L after removing FhT: L=10 and FhT=2 give Ls(0)=4. Like LBlockM,
                ' SLBlockM needs its Ls slot to exist already.
                SLBlockMD.Ls(0) = (SLBlockMD.L - SLBlockMD.FhT) / 2
                SLBlockMD.clR = SLBlockDT.clR
                SLBlockMD.clG = SLBlockDT.clG
                SLBlockMD.clB = SLBlockDT.clB
                SLBlockMD.clA = SLBlockDT.clA
                SLBlockMD.PlaceP.X = SLBlockDT.PlaceX
                SLBlockMD.PlaceP.Y = SLBlockDT.PlaceY
                SLBlockMD.PlaceP.Z = SLBlockDT.PlaceZ
                For j As Integer = 0 To SLBlockDT.U.NZ.Count - 1
                    SLBlockMD.Ura.Add(New NakaUraM)
                    SLBlockMD.Ura(j).Name = SLBlockDT.U.NZ(j).Name
                    For k As Integer = 0 To SLBlockDT.U.NZ(j).SlT.Count - 1
                        SLBlockMD.Ura(j).SlT.Add(SLBlockDT.U.NZ(j).SlT(k))
                    Next
                    SLBlockMD.Ura(j).R = SLBlockDT.U.NZ(j).R
                    SLBlockMD.Ura(j).G = SLBlockDT.U.NZ(j).G
                    SLBlockMD.Ura(j).B = SLBlockDT.U.NZ(j).B
                    SLBlockMD.Ura(j).A = SLBlockDT.U.NZ(j).A
                Next
            ElseIf TypeOf TALBEVELData.bi(i) Is ArbBlock Then
                ModelData.Item.Add(New ArbBlockM)
                ArbBlockMD = ModelData.Item(i)
                ArbBlockDT = TALBEVELData.bi(i)
                ArbBlockMD.Tp = 0
                ArbBlockMD.Name = ArbBlockDT.Name
                ArbBlockMD.L = ArbBlockDT.ABK.L
                ArbBlockMD.Hk = ArbBlockDT.ABK.Hk
                ArbBlockMD.clR = ArbBlockDT.clR
                ArbBlockMD.clG = ArbBlockDT.clG
                ArbBlockMD.clB = ArbBlockDT.clB
                ArbBlockMD.clA = ArbBlockDT.clA
                ArbBlockMD.PlaceP.X = ArbBlockDT.PlaceX
                ArbBlockMD.PlaceP.Y = ArbBlockDT.PlaceY
                ArbBlockMD.PlaceP.Z = ArbBlockDT.PlaceZ
                ' Hk picks which two input coordinates become the 2D X and Y of each point, with Z
                ' forced to 0. Hk=0 keeps (X,Y), Hk=1 takes (X,Z), and any other value takes
                ' (Y,Z). For example, the point (1,2,3) with Hk=1 becomes (1,3,0).
                For j As Integer = 0 To ArbBlockDT.ABK.Pnt.Count - 1
                    If ArbBlockMD.Hk = 0 Then
                        ArbBlockMD.Pnt.Add(New OpenTK.Vector3d(ArbBlockDT.ABK.Pnt(j).X, ArbBlockDT.ABK.Pnt(j).Y, 0.0#))
                    ElseIf ArbBlockMD.Hk = 1 Then
                        ArbBlockMD.Pnt.Add(New OpenTK.Vector3d(ArbBlockDT.ABK.Pnt(j).X, ArbBlockDT.ABK.Pnt(j).Z, 0.0#))
                    Else
                        ArbBlockMD.Pnt.Add(New OpenTK.Vector3d(ArbBlockDT.ABK.Pnt(j).Y, ArbBlockDT.ABK.Pnt(j).Z, 0.0#))
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds geometry for every model item whose ErrorLayer entry is False, after emptying IfcPlt.
    ''' ErrorLayer must already hold at least ModelData.Item.Count entries, as ModelErrorCheck
    ''' provides.
    ''' </summary>
    Public Sub Create3DModel(ByRef IfcPlt As AsPltParts)
        Dim i As Integer

        IfcPlt.Block.Clear()
        IfcPlt.Layer.Clear()
        IfcPlt.Item.Clear()
        ' An unchecked CheckBox1 sets partSplitFlag to 1, and a checked one sets it to 0. Each
        ' item's Make3DModel receives that flag.
        If CheckBox1.Checked = False Then
            partSplitFlag = 1
        Else
            partSplitFlag = 0
        End If
        For i = 0 To ModelData.Item.Count - 1
            If ErrorLayer(i) = False Then
                ' Block numbers are i+1, so they start at 1 and keep their position even when a
                ' flagged block in between is skipped.
                IfcPlt.Block.Add(New CBlock(i + 1, ModelData.Item(i).Name))
                ModelData.Item(i).Make3DModel(IfcPlt, partSplitFlag)
            End If
        Next
        ' Empty layers are removed before the CSV is written, so the file lists only layers that
        ' received geometry.
        IfcPlt.RemoveEmptyLayer()
        FileIO.Write3DModelCSV(IfcPlt)
    End Sub
    ''' <summary>
    ''' Builds only the block at BlockNo, numbered 1, with part splitting always off. ModelData.Item
    ''' must already be built so that BlockNo indexes a valid item.
    ''' </summary>
    Public Sub Create3DModelOB(ByRef IfcPlt As AsPltParts)

        IfcPlt.Block.Clear()
        IfcPlt.Layer.Clear()
        IfcPlt.Item.Clear()
        partSplitFlag = 0
        IfcPlt.Block.Add(New CBlock(1, ModelData.Item(BlockNo).Name))
        ModelData.Item(BlockNo).Make3DModel(IfcPlt, partSplitFlag)
        IfcPlt.RemoveEmptyLayer()
        FileIO.Write3DModelCSV(IfcPlt)
    End Sub

    ''' <summary>
    ''' Saves the current input, rebuilds the model, validates it and, unless every block fails,
    ''' switches Panel1 to the 3D view.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim IfcPlt As New AsPltParts

        ' Control values are copied only when an input tab is showing. With the model view, a
        ' message view or SkipFlag active, the panel holds no block editor to read.
        If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
            ControlToData()
        End If
        ' The flag is cleared before returning so that the next click starts clean. In that case
        ' no model is rebuilt.
        If EmptyNameFlag = 1 Then
            Dim mb As New MessageBoxEX("名称エラー", "名称が入力されていません。", MessageBoxImageEX.Err)
            mb.ShowDialog()
            EmptyNameFlag = 0
            Exit Sub
        End If
        DataToModel()
        ' A new list is needed on each click because ModelErrorCheck only appends, one entry per
        ' block.
        ErrorLayer = New List(Of Boolean)
        ' A result of 2 means no block passed, so the view is left unchanged. With 1, the failing
        ' blocks are skipped by Create3DModel through ErrorLayer.
        If ModelErrorCheck(ErrorLayer) <> 2 Then
            Create3DModel(IfcPlt)
            ' Layer colours, faces and volumes are computed in this order on the filled parts,
            ' before the parts are handed to ModelView.
            IfcPlt.SetLayerColor()
            IfcPlt.MakeFace()
            IfcPlt.CalVolume()
            Panel1.Controls.Clear()
            Panel1.Controls.Add(ModelView.Panel1)
            ' The tag is reset to TabPage1 while the model view is showing, and ModelViewFlag=1
            ' keeps the next click from reading controls.
            Panel1.Tag = "TabPage1"
            ModelView.GetPltParts(IfcPlt)
            ModelView.ViewInit()
            ModelViewFlag = 1
            DispModelViewMenu()
        End If
    End Sub

    ''' <summary>
    ''' Checks every block, appending True to el for a failing block and False for a passing one. It
    ''' returns 0 when none fail, 2 when all fail and 1 otherwise. When there are no blocks,
    ''' erNcount and the count are both 0, and the first test returns 0 with no dialog.
    ''' </summary>
    Public Function ModelErrorCheck(ByRef el As List(Of Boolean)) As Integer
        Dim msg1 As String = ""
        Dim msg2 As String = ""
        Dim erNcount As Integer = 0
        Dim emL As New List(Of String)
        Dim emS As New List(Of String)
        Dim emK As New List(Of String)

        ' Any error window from an earlier run is closed first, so at most one stays open.
        If Not errorMB Is Nothing Then
            errorMB.Close()
        End If
        For i = 0 To TALBEVELData.bi.Count - 1
            emL.Clear()
            emS.Clear()
            emK.Clear()
            el.Add(False)
            If TypeOf TALBEVELData.bi(i) Is Caisson Then
                Dim caissonData As Caisson = TALBEVELData.bi(i)
                ' msg2 is passed to every block's check in turn and is later shown in the dialog
                ' as the detail text.
                If CaissonErrorCheck(caissonData, msg2) Then
                    el(i) = True
                    erNcount += 1
                End If
            ElseIf TypeOf TALBEVELData.bi(i) Is LBlock Then
                Dim lBlockData As LBlock = TALBEVELData.bi(i)
                If LBlockErrorCheck(lBlockData, msg2) Then
                    el(i) = True
                    erNcount += 1
                End If
            ElseIf TypeOf TALBEVELData.bi(i) Is SLBlock Then
                Dim slBlockData As SLBlock = TALBEVELData.bi(i)
                If SLBlockErrorCheck(slBlockData, msg2) Then
                    el(i) = True
                    erNcount += 1
                End If
            ElseIf TypeOf TALBEVELData.bi(i) Is ArbBlock Then
                Dim arbBlockData As ArbBlock = TALBEVELData.bi(i)
                If ArbBlockErrorCheck(arbBlockData, msg2) Then
                    el(i) = True
                    erNcount += 1
                End If
            End If
        Next

        ' The zero test must come before the all-failed test; otherwise an empty block list would
        ' count as all failed.
        If erNcount = 0 Then
            ModelErrorCheck = 0
        ElseIf erNcount = TALBEVELData.bi.Count Then
            msg1 = "以下の寸法Nが正しく入力されていないため、3Dモデルが作成できません。"
            ' The dialog is opened with Show, not ShowDialog, so it stays open beside the form
            ' while the caller goes on.
            errorMB = New MessageBoxER("入力値エラー", msg1, msg2, 0)
            errorMB.Show(Me)
            ModelErrorCheck = 2
        Else
            msg1 = "以下の寸法Nが正しく入力されていないため、一部3Dモデルが作成できません。"
            errorMB = New MessageBoxER("入力値エラー", msg1, msg2, 0)
            errorMB.Show(Me)
            ModelErrorCheck = 1
        End If
    End Function
    ''' <summary>
    ''' Checks only block BNo. It returns 0 when the block passes, and shows the error dialog and
    ''' returns 2 when it fails. A block that is none of the four known types also reaches EorExit
    ''' and returns 2.
    ''' </summary>
    Public Function ModelErrorCheckOB(ByVal BNo As Integer) As Integer
        Dim msg1 As String = ""
        Dim msg2 As String = ""
        Dim emL As New List(Of String)
        Dim emS As New List(Of String)
        Dim emK As New List(Of String)

        If Not errorMB Is Nothing Then
            errorMB.Close()
        End If
        If TypeOf TALBEVELData.bi(BNo) Is Caisson Then
            Dim caissonData As Caisson = TALBEVELData.bi(BNo)
            If CaissonErrorCheck(caissonData, msg2) Then
                GoTo EorExit
            Else
                ModelErrorCheckOB = 0
                Exit Function
            End If
        ElseIf TypeOf TALBEVELData.bi(BNo) Is LBlock Then
            Dim lBlockData As LBlock = TALBEVELData.bi(BNo)
            If LBlockErrorCheck(lBlockData, msg2) Then
                GoTo EorExit
            Else
                ModelErrorCheckOB = 0
                Exit Function
            End If
        ElseIf TypeOf TALBEVELData.bi(BNo) Is SLBlock Then
            Dim slBlockData As SLBlock = TALBEVELData.bi(BNo)
            If SLBlockErrorCheck(slBlockData, msg2) Then
                GoTo EorExit
            Else
                ModelErrorCheckOB = 0
                Exit Function
            End If
        ElseIf TypeOf TALBEVELData.bi(BNo) Is ArbBlock Then
            Dim arbBlockData As ArbBlock = TALBEVELData.bi(BNo)
            If ArbBlockErrorCheck(arbBlockData, msg2) Then
                GoTo EorExit
            Else
                ModelErrorCheckOB = 0
                Exit Function
            End If
        End If

' This label is reached only from a failed check or from an unrecognised block type. Every pass
' exits earlier with 0.
EorExit:
        msg1 = "以下の寸法Nが正しく入力されていないため、3Dモデルが作成できません。"
        errorMB = New MessageBoxER("入力値エラー", msg1, msg2, 0)
        errorMB.Show(Me)
        ModelErrorCheckOB = 2
    End Function
End Class
