' Menu handlers of the main form that keep the block list in TALBEVELData, the TreeView1 tree and
' the panel on display in step. Block registration and deletion go through dialogs that work on
' TALBEVELData, after which the tree is extended or rebuilt so that the root's child nodes mirror
' bi by index, and DispBlockMenu enables or disables menus by block count. Length changes and IFC
' output first copy an open input panel into the data with ControlToData, then rebuild the 3D
' model through DataToModel and AsPltParts before showing it or handing it to the external
' converter. The shared fields ModelViewFlag, MessageViewFlag, SkipFlag and BlockNo decide which
' panel is current and what gets refreshed. Help items open documents, a web page and the updater,
' and show any start failure in an error box.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    '----------------------------------------------------------------
    ' 概要: 初期表示色設定
    '----------------------------------------------------------------
    Public Sub InitColor(ByRef data As Root)
        ' ***** ブロック設定 *****
        For b = 0 To TALBEVELData.bi.Count - 1
            ' The outline color is chosen by an exact Double match on the unit weight Wt1. A
            ' weight equal to none of the four listed values leaves clR, clG and clB as they were.
            ' The same table is repeated for each block type and for each fill entry.
            If TypeOf (TALBEVELData.bi(b)) Is Caisson Then
                Dim bk As Caisson = CType(TALBEVELData.bi(b), Caisson)
                'ブロック外形色
                If bk.Wt1 = 22.6 Then
                    '軽量ブロック
                    bk.clR = 221
                    bk.clG = 221
                    bk.clB = 221
                ElseIf bk.Wt1 = 24.0 Then
                    'コンクリート
                    bk.clR = 192
                    bk.clG = 192
                    bk.clB = 192
                ElseIf bk.Wt1 = 18.0 Then
                    '裏込材
                    bk.clR = 198
                    bk.clG = 89
                    bk.clB = 17
                ElseIf bk.Wt1 = 10.1 Then
                    '根固め材
                    bk.clR = 10
                    bk.clG = 192
                    bk.clB = 192
                End If
                ' 中詰材
                For r = 0 To bk.N.NZ.Count - 1
                    ' Fill entries in N.NZ are colored by their own weight Ng with the same table
                    ' as the outline. A fill of weight 18.0 gets 198, 89, 17 whatever the block's
                    ' Wt1 is, and an empty list skips the loop.
                    If bk.N.NZ(r).Ng = 22.6 Then
                        '軽量ブロック
                        bk.N.NZ(r).R = 221
                        bk.N.NZ(r).G = 221
                        bk.N.NZ(r).B = 221
                    ElseIf bk.N.NZ(r).Ng = 24.0 Then
                        'コンクリート
                        bk.N.NZ(r).R = 192
                        bk.N.NZ(r).G = 192
                        bk.N.NZ(r).B = 192
                    ElseIf bk.N.NZ(r).Ng = 18.0 Then
                        '裏込材
                        bk.N.NZ(r).R = 198
                        bk.N.NZ(r).G = 89
                        bk.N.NZ(r).B = 17
                    ElseIf bk.N.NZ(r).Ng = 10.1 Then
                        '根固め材
                        bk.N.NZ(r).R = 10
                        bk.N.NZ(r).G = 192
                        bk.N.NZ(r).B = 192
                    End If
                Next
            ElseIf TypeOf (TALBEVELData.bi(b)) Is LBlock Then
                ' L-type blocks color their backfill list U.NZ instead of N.NZ; otherwise the
                ' rules match the caisson branch.
                Dim bk As LBlock = CType(TALBEVELData.bi(b), LBlock)
                'ブロック外形色
                If bk.Wt1 = 22.6 Then
                    '軽量ブロック
                    bk.clR = 221
                    bk.clG = 221
                    bk.clB = 221
                ElseIf bk.Wt1 = 24.0 Then
                    'コンクリート
                    bk.clR = 192
                    bk.clG = 192
                    bk.clB = 192
                ElseIf bk.Wt1 = 18.0 Then
                    '裏込材
                    bk.clR = 198
                    bk.clG = 89
                    bk.clB = 17
                ElseIf bk.Wt1 = 10.1 Then
                    '根固め材
                    bk.clR = 10
                    bk.clG = 192
                    bk.clB = 192
                End If
                ' 裏込材
                For r = 0 To bk.U.NZ.Count - 1
                    If bk.U.NZ(r).Ng = 22.6 Then
                        '軽量ブロック
                        bk.U.NZ(r).R = 221
                        bk.U.NZ(r).G = 221
                        bk.U.NZ(r).B = 221
                    ElseIf bk.U.NZ(r).Ng = 24.0 Then
                        'コンクリート
                        bk.U.NZ(r).R = 192
                        bk.U.NZ(r).G = 192
                        bk.U.NZ(r).B = 192
                    ElseIf bk.U.NZ(r).Ng = 18.0 Then
                        '裏込材
                        bk.U.NZ(r).R = 198
                        bk.U.NZ(r).G = 89
                        bk.U.NZ(r).B = 17
                    ElseIf bk.U.NZ(r).Ng = 10.1 Then
                        '根固め材
                        bk.U.NZ(r).R = 10
                        bk.U.NZ(r).G = 192
                        bk.U.NZ(r).B = 192
                    End If
                Next
            ElseIf TypeOf (TALBEVELData.bi(b)) Is SLBlock Then
                ' SLBlock colors the same U.NZ backfill list as LBlock, with the same weight
                ' table.
                Dim bk As SLBlock = CType(TALBEVELData.bi(b), SLBlock)
                'ブロック外形色
                If bk.Wt1 = 22.6 Then
                    '軽量ブロック
                    bk.clR = 221
                    bk.clG = 221
                    bk.clB = 221
                ElseIf bk.Wt1 = 24.0 Then
                    'コンクリート
                    bk.clR = 192
                    bk.clG = 192
                    bk.clB = 192
                ElseIf bk.Wt1 = 18.0 Then
                    '裏込材
                    bk.clR = 198
                    bk.clG = 89
                    bk.clB = 17
                ElseIf bk.Wt1 = 10.1 Then
                    '根固め材
                    bk.clR = 10
                    bk.clG = 192
                    bk.clB = 192
                End If
                ' 裏込材
                For r = 0 To bk.U.NZ.Count - 1
                    If bk.U.NZ(r).Ng = 22.6 Then
                        '軽量ブロック
                        bk.U.NZ(r).R = 221
                        bk.U.NZ(r).G = 221
                        bk.U.NZ(r).B = 221
                    ElseIf bk.U.NZ(r).Ng = 24.0 Then
                        'コンクリート
                        bk.U.NZ(r).R = 192
                        bk.U.NZ(r).G = 192
                        bk.U.NZ(r).B = 192
                    ElseIf bk.U.NZ(r).Ng = 18.0 Then
                        '裏込材
                        bk.U.NZ(r).R = 198
                        bk.U.NZ(r).G = 89
                        bk.U.NZ(r).B = 17
                    ElseIf bk.U.NZ(r).Ng = 10.1 Then
                        '根固め材
                        bk.U.NZ(r).R = 10
                        bk.U.NZ(r).G = 192
                        bk.U.NZ(r).B = 192
                    End If
                Next
            ElseIf TypeOf (TALBEVELData.bi(b)) Is ArbBlock Then
                ' ArbBlock gets only an outline color; no fill or backfill list is colored for it.
                Dim bk As ArbBlock = CType(TALBEVELData.bi(b), ArbBlock)
                'ブロック外形色
                If bk.Wt1 = 22.6 Then
                    '軽量ブロック
                    bk.clR = 221
                    bk.clG = 221
                    bk.clB = 221
                ElseIf bk.Wt1 = 24.0 Then
                    'コンクリート
                    bk.clR = 192
                    bk.clG = 192
                    bk.clB = 192
                ElseIf bk.Wt1 = 18.0 Then
                    '裏込材
                    bk.clR = 198
                    bk.clG = 89
                    bk.clB = 17
                ElseIf bk.Wt1 = 10.1 Then
                    '根固め材
                    bk.clR = 10
                    bk.clG = 192
                    bk.clB = 192
                End If
            End If
        Next

    End Sub
    '----------------------------------------------------------------
    ' 概要: 任意ブロックの長さ
    '----------------------------------------------------------------
    Public Sub ArbBlockChgLength(ByRef data As Root)
        ' Set to True only when a reference length was found. Without one, the second pass is
        ' skipped and every ArbBlock keeps its length.
        Dim chk = False
        Dim Length As Double = 0.0
        ' The first pass takes L from the first block in list order that is a Caisson, an LBlock,
        ' an SLBlock, or an ArbBlock whose Tp is 4 or 8. ArbBlocks of any other Tp are passed over
        ' and the search goes on.
        For i = 0 To TALBEVELData.bi.Count - 1
            If TypeOf (TALBEVELData.bi(i)) Is Caisson Then
                ' ケーソン
                Length = CType(TALBEVELData.bi(i), Caisson).CK.L
                chk = True
                Exit For
            ElseIf TypeOf (TALBEVELData.bi(i)) Is LBlock Then
                ' L型ブロック
                Length = CType(TALBEVELData.bi(i), LBlock).LBK.L
                chk = True
                Exit For
            ElseIf TypeOf (TALBEVELData.bi(i)) Is SLBlock Then
                Length = CType(TALBEVELData.bi(i), SLBlock).SLBK.L
                chk = True
                Exit For
            ElseIf TypeOf (TALBEVELData.bi(i)) Is ArbBlock Then
                Dim bk As ArbBlock = CType(TALBEVELData.bi(i), ArbBlock)
                If bk.Tp = 4 Or bk.Tp = 8 Then
                    'ドンブロック
                    Length = bk.ABK.L
                    chk = True
                    Exit For
                End If
            End If
        Next

        ' The second pass copies that length into every ArbBlock whose ABK.L is exactly 1.0 or
        ' 0.0. Example: bi = {ArbBlock Tp 1 with L 1.0, LBlock with L 5.0, ArbBlock with L 0.0}
        ' finds 5.0 at index 1 and sets both ArbBlocks to 5.0. An ArbBlock with L 2.5 would be
        ' left alone.
        If chk Then
            For i = 0 To TALBEVELData.bi.Count - 1
                If TypeOf (TALBEVELData.bi(i)) Is ArbBlock Then
                    Dim bk As ArbBlock = CType(TALBEVELData.bi(i), ArbBlock)
                    If bk.ABK.L = 1.0 Or bk.ABK.L = 0.0 Then
                        '長さが1.0または0.0
                        bk.ABK.L = Length
                    End If
                End If
            Next
        End If
    End Sub
    '----------------------------------------------------------------
    ' 概要: ブロック登録メニュー
    ' 引数: sender As Object ｵﾌﾞｼﾞｪｸﾄ
    '       e As System.EventArgs イベント
    '----------------------------------------------------------------
    Private Sub BlockRegMenuItem_Click(sender As Object, e As EventArgs) Handles BlockRegMenuItem.Click
        ' The dialog receives TALBEVELData itself. On acceptance the new block is read from the
        ' last element of bi, so the tree code below relies on the block having been appended at
        ' the end.
        Dim BlockRegForm As BlockRegForm = New BlockRegForm(TALBEVELData)
        BlockRegForm.ShowDialog()
        ' cFlag 0 marks an accepted dialog. Any other value leaves the tree untouched, but the
        ' menu state is still refreshed below.
        If BlockRegForm.cFlag = 0 Then
            ' The new node's index under the root is taken as bi.Count - 1, which points at it
            ' only while the tree already had one node per earlier block in bi order.
            TreeView1.Nodes(0).Nodes.Add(TALBEVELData.bi(TALBEVELData.bi.Count - 1).Name)
            ' The child nodes depend on the block type: five for Caisson, three for LBlock, two
            ' for SLBlock and one for ArbBlock. Their order fixes the child index that the delete
            ' handler maps from Panel1.Tag.
            If TypeOf (TALBEVELData.bi(TALBEVELData.bi.Count - 1)) Is Caisson Then
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("基本条件")
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("室寸法")
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("鉢巻")
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("フーチング")
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("中詰材")
            ElseIf TypeOf (TALBEVELData.bi(TALBEVELData.bi.Count - 1)) Is LBlock Then
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("基本条件")
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("フーチング")
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("裏込材")
            ElseIf TypeOf (TALBEVELData.bi(TALBEVELData.bi.Count - 1)) Is SLBlock Then
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("基本条件")
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("裏込材")
            ElseIf TypeOf (TALBEVELData.bi(TALBEVELData.bi.Count - 1)) Is ArbBlock Then
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Add("基本条件")
            End If
            ' The block node gets tag VIEW, and every child below it gets tag OK, the same OK tag
            ' the delete handler gives when it rebuilds.
            TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Tag = "VIEW"

            For i = 0 To TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes.Count - 1
                TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes(i).Tag = "OK"
            Next

            ' ***** ツリー選択指示 *****
            TreeView1.Nodes(0).Expand()
            TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Expand()

            ' The first child is the basic-conditions node for every block type, so the new
            ' block's first page ends up selected with the tree focused.
            TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(TALBEVELData.bi.Count - 1).Nodes(0)
            TreeView1.Focus()

        End If
        ' Runs whether or not the dialog was accepted, so the delete and length menus always
        ' follow the current block count.
        DispBlockMenu()
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here once its
        ' flag has been read.
        BlockRegForm.Dispose()
    End Sub
    '----------------------------------------------------------------
    ' 概要: ブロック削除メニュー
    ' 引数: sender As Object ｵﾌﾞｼﾞｪｸﾄ
    '       e As System.EventArgs イベント
    '----------------------------------------------------------------
    Private Sub BlockDelMenuItem_Click(sender As Object, e As EventArgs) Handles BlockDelMenuItem.Click
        ' DelList is read below as block indices and compared against BlockNo as it was before the
        ' dialog.
        Dim BlockDelForm As BlockDelForm = New BlockDelForm(TALBEVELData)
        BlockDelForm.ShowDialog()
        If BlockDelForm.cFlag = 0 Then
            ' Block indices shift after removal, so the whole tree is rebuilt from bi rather than
            ' patched, with the same per-type children as the register handler.
            TreeView1.Nodes(0).Nodes.Clear()
            For i = 0 To TALBEVELData.bi.Count - 1
                TreeView1.Nodes(0).Nodes.Add(TALBEVELData.bi(i).Name)
                If TypeOf (TALBEVELData.bi(i)) Is Caisson Then
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("基本条件")
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("室寸法")
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("鉢巻")
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("フーチング")
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("中詰材")
                ElseIf TypeOf (TALBEVELData.bi(i)) Is LBlock Then
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("基本条件")
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("フーチング")
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("裏込材")
                ElseIf TypeOf (TALBEVELData.bi(i)) Is SLBlock Then
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("基本条件")
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("裏込材")
                ElseIf TypeOf (TALBEVELData.bi(i)) Is ArbBlock Then
                    TreeView1.Nodes(0).Nodes(i).Nodes.Add("基本条件")
                End If

                For j = 0 To TreeView1.Nodes(0).Nodes(i).Nodes.Count - 1
                    TreeView1.Nodes(0).Nodes(i).Nodes(j).Tag = "OK"
                Next
            Next
            ' ExpandAll opens every block node, unlike the register handler, which expands only
            ' the new one.
            TreeView1.ExpandAll()

            ' ***** ブロック選択解除処理 *****
            Dim idx As Integer = 0
            ' idx counts deleted entries below the shown block, which is how far its index moves
            ' down. If the shown block itself is in the list, MessageViewFlag is set instead.
            ' Example: BlockNo 3 and DelList {0, 2, 5} give idx 2, so BlockNo becomes 1; DelList
            ' {3} sets the flag.
            For i = 0 To BlockDelForm.DelList.Count - 1
                If BlockDelForm.DelList(i) < BlockNo Then
                    idx = idx + 1
                ElseIf BlockDelForm.DelList(i) = BlockNo Then
                    MessageViewFlag = 1
                End If
            Next

            ' ***** ブロック選択指示 ****
            If MessageViewFlag = 0 Then
                ' Panel1.Tag names the page on display, and TabPage1 to TabPage5 map onto children
                ' 0 to 4 of the block, so the same page stays selected after the shift. A tag
                ' outside these five selects nothing.
                BlockNo -= idx
                If Panel1.Tag = "TabPage1" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(0)
                    TreeView1.Focus()
                ElseIf Panel1.Tag = "TabPage2" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(1)
                    TreeView1.Focus()
                ElseIf Panel1.Tag = "TabPage3" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(2)
                    TreeView1.Focus()
                ElseIf Panel1.Tag = "TabPage4" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(3)
                    TreeView1.Focus()
                ElseIf Panel1.Tag = "TabPage5" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(4)
                    TreeView1.Focus()
                End If
            Else
                ' The shown block is gone. BlockNo -1 marks no block as selected, and the message
                ' panel takes over Panel1 with a note asking the user to switch the view.
                BlockNo = -1
                Panel1.Controls.Clear()
                Panel1.Controls.Add(MessageForm.Panel1)
                Panel1.Tag = "TabPage1"
                MessageForm.Label_Message.Text = "表示中のブロックを削除しました。" & vbNewLine & _
                                                 "表示の切り替えを行ってください。"
            End If

        End If
        DispBlockMenu()
        BlockDelForm.Dispose()
    End Sub
    '----------------------------------------------------------------
    ' 概要: 延長寸法変更メニュー
    ' 引数: sender As Object ｵﾌﾞｼﾞｪｸﾄ
    '       e As System.EventArgs イベント
    '----------------------------------------------------------------
    Private Sub LengthChgMenuItem_Click(sender As Object, e As EventArgs) Handles LengthChgMenuItem.Click
        Dim NewForm As LengthChgForm
        ' Edits are written back to TALBEVELData only when a block input panel is on screen: no
        ' model view, no message panel and SkipFlag 0. This way the dialog starts from current
        ' values.
        If ModelViewFlag = 0 And _
           MessageViewFlag = 0 And _
           SkipFlag = 0 Then
            ControlToData()
        End If
        ' The dialog result is not checked, so the rebuild or reload below runs after every close.
        NewForm = New LengthChgForm(TALBEVELData)
        NewForm.ShowDialog()
        ' With a model view open, the model is rebuilt from the changed data in the order
        ' DataToModel, model creation, SetLayerColor, MakeFace, CalVolume, and is then handed to
        ' ModelView. Flag 1 uses Create3DModel and also refreshes the model-view menus; flag 2
        ' uses Create3DModelOB.
        If ModelViewFlag = 1 Then
            Dim Parts As New AsPltParts
            DataToModel()
            Create3DModel(Parts)
            Parts.SetLayerColor()
            Parts.MakeFace()
            Parts.CalVolume()

            Panel1.Controls.Clear()
            Panel1.Controls.Add(ModelView.Panel1)
            Panel1.Tag = "TabPage1"
            ModelView.GetPltParts(Parts)
            ModelView.ViewInit()
            ModelViewFlag = 1
            DispModelViewMenu()
        ElseIf ModelViewFlag = 2 Then
            Dim Parts As New AsPltParts
            DataToModel()
            Create3DModelOB(Parts)
            Parts.SetLayerColor()
            Parts.MakeFace()
            Parts.CalVolume()

            Panel1.Controls.Clear()
            Panel1.Controls.Add(ModelView.Panel1)
            Panel1.Tag = "TabPage1"
            ModelView.GetPltParts(Parts)
            ModelView.ViewInit()
            ModelViewFlag = 2
        Else
            ' Otherwise only a shown basic-conditions page is reloaded from the data, chosen by
            ' block type, so it reflects what the dialog left in TALBEVELData. The BlockNo check
            ' keeps index -1 out of bi, and other pages are not refreshed here.
            If BlockNo >= 0 AndAlso TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Text = "基本条件" Then
                If TypeOf (TALBEVELData.bi(BlockNo)) Is Caisson Then
                    CaissonForm.DataToControl_CK(CType(TALBEVELData.bi(BlockNo), Caisson))
                ElseIf TypeOf (TALBEVELData.bi(BlockNo)) Is LBlock Then
                    LBlockForm.DataToControl_LBK(CType(TALBEVELData.bi(BlockNo), LBlock))
                ElseIf TypeOf (TALBEVELData.bi(BlockNo)) Is SLBlock Then
                    SLBlockForm.DataToControl_SLBK(CType(TALBEVELData.bi(BlockNo), SLBlock))
                ElseIf TypeOf (TALBEVELData.bi(BlockNo)) Is ArbBlock Then
                    ArbBlockForm.DataToControl_ABK(CType(TALBEVELData.bi(BlockNo), ArbBlock))
                End If
            End If
        End If
        NewForm.Dispose()
    End Sub
    '----------------------------------------------------------------
    ' 概要: ブロックメニュー表示判定
    '----------------------------------------------------------------
    Public Sub DispBlockMenu()
        ' Delete and length change need at least one block, so both menus are off when bi is
        ' empty.
        If TALBEVELData.bi.Count > 0 Then
            BlockDelMenuItem.Enabled = True
            LengthChgMenuItem.Enabled = True
        Else
            BlockDelMenuItem.Enabled = False
            LengthChgMenuItem.Enabled = False
        End If
    End Sub
    '----------------------------------------------------------------
    ' 概要: フォルダ＋ファイル名の最初の「.」より前
    '----------------------------------------------------------------
    Private Function BasePath(ByVal fullName As String) As String
        ' Split keeps the part before the first dot, so a name with no dot is kept whole, and a
        ' name starting with a dot reduces to just the directory.
        Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(fullName), System.IO.Path.GetFileName(fullName).Split("."c)(0))
    End Function
    '----------------------------------------------------------------
    ' 概要: ＩＦＣデータ出力メニュー
    '----------------------------------------------------------------
    Private Sub IFCdataMenuItem_Click(sender As Object, e As EventArgs) Handles IFCdataMenuItem.Click
        Dim tmpFile As String
        Dim Parts As New AsPltParts
        ' Same write-back rule as the length menu: an open input panel is copied into the data
        ' before the model is built from it.
        If ModelViewFlag = 0 And _
           MessageViewFlag = 0 And _
           SkipFlag = 0 Then
            ControlToData()
        End If

        DataToModel()

        ' A fresh list is handed to ModelErrorCheck each time. A result of 2 ends the handler with
        ' no model, CSV or converter run, while any other result goes on to output.
        ErrorLayer = New List(Of Boolean)
        ' モデル作成
        If ModelErrorCheck(ErrorLayer) = 2 Then
        Else
            Create3DModel(Parts)

            Parts.SetLayerColor()
            Parts.MakeFace()
            Parts.CalVolume()

            ' The converter runs as a separate process started from the application folder; its
            ' arguments are set in each branch below.
            Dim ifcConv_fi As New ProcessStartInfo()

            ifcConv_fi.FileName = Application.StartupPath & "\IfcConverter.exe"

            Dim TaiPosx As Integer
            Dim TaiPosY As Integer
            ' These are the form's centre in screen coordinates, passed as the last two converter
            ' arguments. Example: Location (100, 50) and Size 800 by 600 give 500 and 350. The
            ' Double from / is rounded to the nearest even Integer on assignment, so a width of
            ' 801 gives 500.5, stored as 500.
            TaiPosx = Me.Location.X + (Me.Size.Width / 2)
            TaiPosY = Me.Location.Y + (Me.Size.Height / 2)

            Dim result As MessageBoxYNC
            ' With no file loaded, the output base is 無題 in the application folder. The arguments
            ' are the quoted structure label, the base path without extension, and the two centre
            ' coordinates.
            If fileName = "" Then
                ifcConv_fi.Arguments = """重力式"" " & """" & Application.StartupPath & "\無題" & """" & " " & """" & TaiPosx.ToString & """ """ & TaiPosY.ToString & """"
                result = New MessageBoxYNC("保存確認", "IFCデータを「" & Application.StartupPath & "\無題.ifc」に出力します。" &
                                           vbNewLine & "保存先を変更せずに出力しますか。", MessageBoxImageYNC.Question, MessageBoxDefaultYNC.YES)
            Else
                ' The base path is the folder plus the file name up to its first ".". For
                ' example, C:\data\wall.talbevel gives C:\data\wall, so the outputs are wall.ifc and
                ' wall_volume.csv. The volume CSV built further down uses the same base.
                tmpFile = BasePath(fileName)
                ifcConv_fi.Arguments = """重力式"" " & """" & tmpFile & """" & " " & """" & TaiPosx.ToString & """ """ & TaiPosY.ToString & """"
                result = New MessageBoxYNC("保存確認", "IFCデータを「" & tmpFile & ".ifc」に出力します。" &
                                           vbNewLine & "保存先を変更せずに出力しますか。", MessageBoxImageYNC.Question, MessageBoxDefaultYNC.YES)
            End If

            ' Yes keeps the proposed base, No opens a save dialog to pick another, and the third
            ' answer returns with nothing written.
            result.ShowDialog()

            ' The volume CSV is written before the converter starts, at the IFC base with
            ' _volume.csv appended.
            If result.result = ufcYNC.YES Then
                If fileName = "" Then
                    writeVolume(Parts, Application.StartupPath & "\無題_volume.csv")
                Else
                    tmpFile = BasePath(fileName)
                    writeVolume(Parts, tmpFile & "_volume.csv")
                End If
            ElseIf result.result = ufcYNC.NO Then
                If fileName = "" Then
                    SaveFileDialog1.FileName = "無題.ifc"
                    SaveFileDialog1.InitialDirectory = Application.StartupPath
                Else
                    ' The suggested name is the loaded file's name cut at its first dot, plus
                    ' .ifc, and the dialog starts in dataPath.
                    Dim fn As String()
                    fn = fileName.Split("\"c)
                    Dim File As String()
                    File = fn(fn.Length - 1).Split("."c)

                    SaveFileDialog1.FileName = File(0) & ".ifc"
                    SaveFileDialog1.InitialDirectory = dataPath
                End If
                SaveFileDialog1.Filter = "IFCデータファイル(*.ifc)|*.ifc"
                SaveFileDialog1.Title = "保存するファイルを選択してください"

                ' The chosen path replaces the arguments set earlier, so the converter and the CSV
                ' both use the new base. Cancelling the save dialog returns without writing
                ' anything.
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    tmpFile = BasePath(SaveFileDialog1.FileName)
                    ifcConv_fi.Arguments = """重力式"" " & """" & tmpFile & """" & " " & """" & TaiPosx.ToString & """ """ & TaiPosY.ToString & """"

                    writeVolume(Parts, tmpFile & "_volume.csv")

                Else
                    result.Dispose()
                    Exit Sub
                End If
            Else
                result.Dispose()
                Exit Sub
            End If
            result.Dispose()
            ' WaitForExit blocks the UI thread until the converter has finished.
            Dim hProcess As Process = Process.Start(ifcConv_fi)
            hProcess.WaitForExit()
        End If

    End Sub
    '----------------------------------------------------------------
    ' 概要: モデル色設定メニュー
    ' 引数: sender As Object ｵﾌﾞｼﾞｪｸﾄ
    '       e As System.EventArgs イベント
    '----------------------------------------------------------------
    Private Sub ModelColorMenuItem_Click(sender As Object, e As EventArgs) Handles ModelColorMenuItem.Click
        ' ColorData is written to XML only when the dialog returns cFlag 0.
        Dim NewForm As ColorSettingForm = New ColorSettingForm(ColorData)
        NewForm.ShowDialog()
        If NewForm.cFlag = 0 Then
            writeColorXML(ColorData)
        End If
        NewForm.Dispose()
    End Sub
    '----------------------------------------------------------------
    ' 概要: モデル図メニュー表示判定
    '----------------------------------------------------------------
    Public Sub DispModelViewMenu()
        ' The third and fourth top-level entries of MenuStrip1, picked by position, are enabled
        ' only while ModelViewFlag shows a model. Reordering the menu changes which entries this
        ' touches.
        If ModelViewFlag > 0 Then
            MenuStrip1.Items(2).Enabled = True
            MenuStrip1.Items(3).Enabled = True
        Else
            MenuStrip1.Items(2).Enabled = False
            MenuStrip1.Items(3).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the operating manual handler, for the product overview PDF.
    ''' </summary>
    Private Sub HpManual1MenuItem_Click(sender As Object, e As EventArgs)
        Dim strAdress As String = appPath & "\商品概説書.pdf"

        Try
            System.Diagnostics.Process.Start(strAdress)
        Catch ex As Exception
            Dim form = New MessageBoxEX("エラー", ex.Message, MessageBoxImageEX.Err)
            form.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the PDF through its file association. A missing file or viewer raises an exception,
    ''' which is shown in an error box.
    ''' </summary>
    Private Sub HpManual2MenuItem_Click(sender As Object, e As EventArgs) Handles HpManual2MenuItem.Click
        Dim strAdress As String = appPath & "\操作説明書.pdf"

        Try
            System.Diagnostics.Process.Start(strAdress)
        Catch ex As Exception
            Dim form = New MessageBoxEX("エラー", ex.Message, MessageBoxImageEX.Err)
            form.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the fixed help page with the default handler; start failures are reported as in the
    ''' PDF handlers.
    ''' </summary>
    Private Sub HpFAQMenuItem_Click(sender As Object, e As EventArgs) Handles HpFAQMenuItem.Click
        Dim strAdress As String = "https://www.vendor.example/products/k29/faq.htm"

        Try
            System.Diagnostics.Process.Start(strAdress)
        Catch ex As Exception
            Dim form = New MessageBoxEX("エラー", ex.Message, MessageBoxImageEX.Err)
            form.ShowDialog()
        End Try
    End Sub

    Private Sub HpVersionMenuItem_Click(sender As Object, e As EventArgs) Handles HpVersionMenuItem.Click
        ' After the version dialog closes, a NetMode below zero disables model output and Button1,
        ' and any other value enables them.
        HpVersionForm.ShowDialog()
        HpVersionForm.Dispose()
        If ProtectGlobalValue.NetMode < 0 Then
            ModelOutputMenuItem.Enabled = False
            Button1.Enabled = False
        Else
            ModelOutputMenuItem.Enabled = True
            Button1.Enabled = True
        End If

    End Sub

    Private Sub HpUserPageMenuItem_Click(sender As Object, e As EventArgs) Handles HpUserPageMenuItem.Click
        Dim strLiNCID As String = ProtectGlobalValue.g_UserID
        Dim strLiNCPass As String = ProtectGlobalValue.g_UserPass

        Dim QuerySt As String = "?imp_Login_ID=" & Uri.EscapeDataString(strLiNCID & "") & "&imp_PassWord=" & Uri.EscapeDataString(strLiNCPass & "") & "&auto"
        If strLiNCID = "" Or strLiNCPass = "" Then QuerySt = ""

        Dim strAdress As String = "https://license.vendor.example/user/login.jsp" & QuerySt

        Try
            System.Diagnostics.Process.Start(strAdress)
        Catch ex As Exception
            Dim form = New MessageBoxEX("エラー", ex.Message, MessageBoxImageEX.Err)
            form.ShowDialog()
        End Try
    End Sub

    Private Sub HpChangeLogMenuItem_Click(sender As Object, e As EventArgs) Handles HpChangeLogMenuItem.Click
        Dim inifile As System.IO.StreamReader
        ' The file is read as Shift_JIS. The first six lines are skipped, and the seventh holds
        ' the address that is opened below.
        inifile = My.Computer.FileSystem.OpenTextFileReader(appPath & "\AutoVerUp.inf", System.Text.Encoding.GetEncoding("shift_jis"))

        Dim URL As String

        inifile.ReadLine()                    ' アプリケーション名
        inifile.ReadLine()
        inifile.ReadLine()                    ' 開発日付
        inifile.ReadLine()                    ' 開発者
        inifile.ReadLine()                    ' 説明
        inifile.ReadLine()                    ' サーバーフォルダ
        URL = inifile.ReadLine
        inifile.Close()

        Try
            ' If the file has fewer than seven lines, URL is Nothing, and the exception
            ' Process.Start raises for it is shown by the same error box.
            System.Diagnostics.Process.Start(URL)
        Catch ex As Exception
            Dim form = New MessageBoxEX("エラー", ex.Message, MessageBoxImageEX.Err)
            form.ShowDialog()
        End Try
    End Sub

    Private Sub HpUpdateMenuItem_Click(sender As Object, e As EventArgs) Handles HpUpdateMenuItem.Click
        ' The updater runs only when DataUpdateCheck returns True, and the loop then polls it in
        ' 10 ms waits until it exits.
        If (DataUpdateCheck()) Then
            Dim f_new = System.Diagnostics.Process.Start(appPath & "\AutoVerUp.exe")
            Do While True
                If f_new.HasExited = True Then
                    Dim exitCode As Integer = f_new.ExitCode
                    f_new.Close()
                    f_new.Dispose()

                    ' Exit code 3 shuts the whole application down with Application.Exit followed
                    ' by End. Code 0, and any code not listed, ends the wait and leaves the
                    ' application running.
                    Select Case exitCode
                        Case 0
                            Exit Do
                        Case 259
                        Case 3
                            Application.Exit()
                            End
                        Case Else
                            Exit Do
                    End Select
                End If
                f_new.WaitForExit(10) 'バックグラウンド処理をする ※UIを更新するなら　Application.DoEvents()
            Loop
        End If
    End Sub

    Private Sub HpUpdateChkMenuItem_Click(sender As Object, e As EventArgs) Handles HpUpdateChkMenuItem.Click
        ' Toggles the global version-check flag and mirrors it in the menu check mark.
        If ProtectGlobalValue.g_VerCheckFlag Then
            ProtectGlobalValue.g_VerCheckFlag = False
        Else
            ProtectGlobalValue.g_VerCheckFlag = True
        End If

        HpUpdateChkMenuItem.Checked = ProtectGlobalValue.g_VerCheckFlag
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose, and the base form is disposed even
        ' if that throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
