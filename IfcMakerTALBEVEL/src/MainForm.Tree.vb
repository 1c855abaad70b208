' Drives the editing area from the block tree: each selection either shows one input page of a
' block in Panel1 or builds a 3D model of one block or of the whole structure and shows it through
' ModelView. Both handlers take the same path. Unless a model or message view is up, the visible
' page is first read back into TALBEVELData by ControlToData, and an empty name stops the
' selection. The node's Tag then picks the branch. BlockNo and Panel1.Tag remember the block and
' page last shown so a failed whole-structure check can return to them, and ModelViewFlag tells
' the next selection whether there are input controls to read back.
Imports System.Windows.Forms
Imports System.Diagnostics.FileVersionInfo
Imports As_CustomControl
Imports OpenTK
Imports OpenTK.Graphics.OpenGL
Imports System.Drawing.Text
Imports AECLicense2

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'ModelViewFlag=0:3DModelでない
    ' 1:3DModel( VIEW_ALLから生成)
    ' 2:3DModel( VIEWから生成)


    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Runs only while a model view is showing, and otherwise repeats the AfterSelect logic.
        ' AfterSelect is raised only when the selection changes, so without this a click on the
        ' node that is already selected would leave the model on screen instead of reloading it.
        If ModelViewFlag > 0 Then
            ' Nodes tagged "OK" are the input pages under a block node; their text names the page
            ' to show.
            If e.Node.Tag = "OK" Then

                If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
                    ControlToData()
                End If
                ' ControlToData may have set EmptyNameFlag; it is cleared after the message so the
                ' next selection is not blocked by the same error.
                If EmptyNameFlag = 1 Then
                    Dim mbx As New MessageBoxEX("名称エラー", "名称が入力されていません。", MessageBoxImageEX.Err)
                    mbx.ShowDialog()
                    EmptyNameFlag = 0
                    Exit Sub
                End If
                ' The page panels belong to CaissonForm and the other block forms, and
                ' Controls.Add moves them into Panel1, so Panel1 is emptied first to hold one page
                ' at a time.
                Panel1.Controls.Clear()
                ' A page node's parent is the block node, and that node's position among its
                ' siblings is the index into TALBEVELData.bi.
                BlockNo = e.Node.Parent.Index
                ' The block's runtime type picks the form and the node text picks the page; a text
                ' with no match leaves Panel1 empty, but the flags below are still reset.
                If TypeOf TALBEVELData.bi(BlockNo) Is Caisson Then
                    If e.Node.Text = "基本条件" Then
                        Panel1.Controls.Add(CaissonForm.Panel1)
                        ' The number in Panel1.Tag is the page's position under its block node,
                        ' used later to reselect the same page after a failed whole-structure
                        ' check.
                        Panel1.Tag = "TabPage1"
                        ' The controls are filled from the block only after its panel is in
                        ' Panel1.
                        CaissonForm.DataToControl_CK(TALBEVELData.bi(BlockNo))

                    ElseIf e.Node.Text = "室寸法" Then
                        Panel1.Controls.Add(CaissonForm.Panel2)
                        Panel1.Tag = "TabPage2"
                        CaissonForm.DataToControl_CS(TALBEVELData.bi(BlockNo))

                    ElseIf e.Node.Text = "鉢巻" Then
                        Panel1.Controls.Add(CaissonForm.Panel3)
                        Panel1.Tag = "TabPage3"
                        CaissonForm.DataToControl_H(TALBEVELData.bi(BlockNo))

                    ElseIf e.Node.Text = "フーチング" Then
                        Panel1.Controls.Add(CaissonForm.Panel4)
                        Panel1.Tag = "TabPage4"
                        CaissonForm.DataToControl_F(TALBEVELData.bi(BlockNo))
                    ElseIf e.Node.Text = "中詰材" Then
                        Panel1.Controls.Add(CaissonForm.Panel5)
                        Panel1.Tag = "TabPage5"
                        CaissonForm.DataToControl_N(TALBEVELData.bi(BlockNo))
                    End If
                ElseIf TypeOf TALBEVELData.bi(BlockNo) Is LBlock Then
                    If e.Node.Text = "基本条件" Then
                        Panel1.Controls.Add(LBlockForm.Panel1)
                        Panel1.Tag = "TabPage1"
                        LBlockForm.DataToControl_LBK(TALBEVELData.bi(BlockNo))

                    ElseIf e.Node.Text = "フーチング" Then
                        Panel1.Controls.Add(LBlockForm.Panel2)
                        Panel1.Tag = "TabPage2"
                        LBlockForm.DataToControl_F(TALBEVELData.bi(BlockNo))

                    ElseIf e.Node.Text = "裏込材" Then
                        Panel1.Controls.Add(LBlockForm.Panel3)
                        Panel1.Tag = "TabPage3"
                        LBlockForm.DataToControl_U(TALBEVELData.bi(BlockNo))
                    End If

                ElseIf TypeOf TALBEVELData.bi(BlockNo) Is SLBlock Then
                    If e.Node.Text = "基本条件" Then
                        Panel1.Controls.Add(SLBlockForm.Panel1)
                        Panel1.Tag = "TabPage1"
                        SLBlockForm.DataToControl_SLBK(TALBEVELData.bi(BlockNo))

                    ElseIf e.Node.Text = "裏込材" Then
                        Panel1.Controls.Add(SLBlockForm.Panel2)
                        Panel1.Tag = "TabPage2"
                        SLBlockForm.DataToControl_U(TALBEVELData.bi(BlockNo))
                    End If
                ElseIf TypeOf TALBEVELData.bi(BlockNo) Is ArbBlock Then
                    If e.Node.Text = "基本条件" Then
                        Panel1.Controls.Add(ArbBlockForm.Panel1)
                        Panel1.Tag = "TabPage1"
                        ArbBlockForm.DataToControl_ABK(TALBEVELData.bi(BlockNo))

                    End If
                End If
                ' Gives keyboard focus back to the tree after the panel swap.
                TreeView1.Focus()
                ' The panel now shows input controls, so the next selection must read them back
                ' into TALBEVELData.
                ModelViewFlag = 0
                ' MessageViewFlag and SkipFlag are cleared as well, so all three flags are 0 and
                ' the next selection reads the page back.
                MessageViewFlag = 0
                SkipFlag = 0
            ElseIf e.Node.Tag = "VIEW" And NetMode >= 0 Then
                ' A new AsPltParts is made for each model request, so no parts from an earlier
                ' model are reused.
                Dim Parts As New AsPltParts
                If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
                    ControlToData()
                End If
                If EmptyNameFlag = 1 Then
                    Dim mbx As New MessageBoxEX("名称エラー", "名称が入力されていません。", MessageBoxImageEX.Err)
                    mbx.ShowDialog()
                    EmptyNameFlag = 0
                    Exit Sub
                End If
                ' A "VIEW" node is the block node itself, so its own index is the block number,
                ' unlike the page nodes above.
                BlockNo = e.Node.Index
                ' DataToModel runs before the check so that ModelErrorCheckOB sees the values just
                ' read back.
                DataToModel()
                ' A result of 2 stops the single-block model: the block's first page is shown and
                ' its first child node is selected instead.
                If ModelErrorCheckOB(BlockNo) = 2 Then

                    Panel1.Controls.Clear()
                    If TypeOf TALBEVELData.bi(BlockNo) Is Caisson Then
                        Panel1.Controls.Add(CaissonForm.Panel1)
                        Panel1.Tag = "TabPage1"
                        CaissonForm.DataToControl_CK(TALBEVELData.bi(BlockNo))
                        ' Setting SelectedNode raises AfterSelect for the first page node, which
                        ' loads that page again through the "OK" branch.
                        TreeView1.SelectedNode = e.Node.Nodes(0)
                    ElseIf TypeOf TALBEVELData.bi(BlockNo) Is LBlock Then
                        Panel1.Controls.Add(LBlockForm.Panel1)
                        Panel1.Tag = "TabPage1"
                        LBlockForm.DataToControl_LBK(TALBEVELData.bi(BlockNo))
                        TreeView1.SelectedNode = e.Node.Nodes(0)
                    ElseIf TypeOf TALBEVELData.bi(BlockNo) Is SLBlock Then
                        Panel1.Controls.Add(SLBlockForm.Panel1)
                        Panel1.Tag = "TabPage1"
                        SLBlockForm.DataToControl_SLBK(TALBEVELData.bi(BlockNo))
                        TreeView1.SelectedNode = e.Node.Nodes(0)
                    ElseIf TypeOf TALBEVELData.bi(BlockNo) Is ArbBlock Then
                        Panel1.Controls.Add(ArbBlockForm.Panel1)
                        Panel1.Tag = "TabPage1"
                        ArbBlockForm.DataToControl_ABK(TALBEVELData.bi(BlockNo))
                        TreeView1.SelectedNode = e.Node.Nodes(0)
                    End If
                    ' Returns before DispModelViewMenu, and ModelViewFlag keeps its previous
                    ' value.
                    Exit Sub
                End If
                ' Builds only block BlockNo; the whole-structure branch below uses Create3DModel
                ' instead.
                Create3DModelOB(Parts)

                ' Layer colours, faces and volume are applied to the same Parts in this order
                ' before the view receives it.
                Parts.SetLayerColor()
                Parts.MakeFace()
                Parts.CalVolume()
                Panel1.Controls.Clear()
                ' ModelView's panel replaces the input page, and Panel1.Tag is set to TabPage1 as
                ' if the first page were showing.
                Panel1.Controls.Add(ModelView.Panel1)
                Panel1.Tag = "TabPage1"
                ModelView.GetPltParts(Parts)
                ModelView.ViewInit()
                ' 2 marks a single-block model, so the next selection skips ControlToData because
                ' no input controls are showing.
                ModelViewFlag = 2
            ElseIf e.Node.Tag = "ALLVIEW" And NetMode >= 0 Then
                Dim Parts As New AsPltParts
                If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
                    ControlToData()
                End If
                If EmptyNameFlag = 1 Then
                    Dim mbx As New MessageBoxEX("名称エラー", "名称が入力されていません。", MessageBoxImageEX.Err)
                    mbx.ShowDialog()
                    EmptyNameFlag = 0
                    Exit Sub
                End If
                DataToModel()
                ' A fresh list is passed to each whole-structure check, so flags from an earlier
                ' check do not carry over.
                ErrorLayer = New List(Of Boolean)

                ' A result of 2 sends the user back to the page last shown: the TabPage number
                ' minus one is the child index, so a Caisson showing 鉢巻 (TabPage3) reselects
                ' Nodes(2) of block BlockNo.
                If ModelErrorCheck(ErrorLayer) = 2 Then

                    ' This relies on a block node's children being in the order of their TabPage
                    ' numbers and on block nodes being the children of the first root node.
                    If Panel1.Tag = "TabPage1" Then
                        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(0)
                    ElseIf Panel1.Tag = "TabPage2" Then
                        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(1)
                    ElseIf Panel1.Tag = "TabPage3" Then
                        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(2)
                    ElseIf Panel1.Tag = "TabPage4" Then
                        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(3)
                    ElseIf Panel1.Tag = "TabPage5" Then
                        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(4)
                    End If
                    ' Any other tag value selects nothing, and the handler still returns before
                    ' DispModelViewMenu.
                    Exit Sub
                End If
                ' Builds all blocks into Parts, which then gets the same colour, face and volume
                ' steps as the single-block model.
                Create3DModel(Parts)
                Parts.SetLayerColor()
                Parts.MakeFace()
                Parts.CalVolume()
                Panel1.Controls.Clear()
                Panel1.Controls.Add(ModelView.Panel1)
                Panel1.Tag = "TabPage1"
                ModelView.GetPltParts(Parts)
                ModelView.ViewInit()
                ' 1 marks a whole-structure model.
                ModelViewFlag = 1
            End If
            ' Runs after any branch that did not return early, even when the tag matched no
            ' branch.
            DispModelViewMenu()
        End If
    End Sub

    ''' <summary>
    ''' Loads the input page, the single-block model or the whole-structure model for the selected
    ''' node. The current page is read back into TALBEVELData first, but only when an input page is
    ''' showing (all three flags 0).
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Page nodes load the block form's panel the same way as in NodeMouseClick; here
        ' ControlToData really runs when an input page was showing, which saves edits before the
        ' panel is replaced.
        If e.Node.Tag = "OK" Then
            If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
                ControlToData()
            End If
            If EmptyNameFlag = 1 Then
                Dim mbx As New MessageBoxEX("名称エラー", "名称が入力されていません。", MessageBoxImageEX.Err)
                mbx.ShowDialog()
                EmptyNameFlag = 0
                Exit Sub
            End If
            Panel1.Controls.Clear()
            ' The parent block node's index selects the entry of TALBEVELData.bi, as in
            ' NodeMouseClick.
            BlockNo = e.Node.Parent.Index
            ' If the node text matches none of the block type's pages, Panel1 stays empty, but all
            ' three flags are still reset to 0.
            If TypeOf TALBEVELData.bi(BlockNo) Is Caisson Then
                If e.Node.Text = "基本条件" Then
                    Panel1.Controls.Add(CaissonForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    CaissonForm.DataToControl_CK(TALBEVELData.bi(BlockNo))

                ElseIf e.Node.Text = "室寸法" Then
                    Panel1.Controls.Add(CaissonForm.Panel2)
                    Panel1.Tag = "TabPage2"
                    CaissonForm.DataToControl_CS(TALBEVELData.bi(BlockNo))

                ElseIf e.Node.Text = "鉢巻" Then
                    Panel1.Controls.Add(CaissonForm.Panel3)
                    Panel1.Tag = "TabPage3"
                    CaissonForm.DataToControl_H(TALBEVELData.bi(BlockNo))

                ElseIf e.Node.Text = "フーチング" Then
                    Panel1.Controls.Add(CaissonForm.Panel4)
                    Panel1.Tag = "TabPage4"
                    CaissonForm.DataToControl_F(TALBEVELData.bi(BlockNo))
                ElseIf e.Node.Text = "中詰材" Then
                    Panel1.Controls.Add(CaissonForm.Panel5)
                    Panel1.Tag = "TabPage5"
                    CaissonForm.DataToControl_N(TALBEVELData.bi(BlockNo))
                End If
            ElseIf TypeOf TALBEVELData.bi(BlockNo) Is LBlock Then
                If e.Node.Text = "基本条件" Then
                    Panel1.Controls.Add(LBlockForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    LBlockForm.DataToControl_LBK(TALBEVELData.bi(BlockNo))

                ElseIf e.Node.Text = "フーチング" Then
                    Panel1.Controls.Add(LBlockForm.Panel2)
                    Panel1.Tag = "TabPage2"
                    LBlockForm.DataToControl_F(TALBEVELData.bi(BlockNo))

                ElseIf e.Node.Text = "裏込材" Then
                    Panel1.Controls.Add(LBlockForm.Panel3)
                    Panel1.Tag = "TabPage3"
                    LBlockForm.DataToControl_U(TALBEVELData.bi(BlockNo))
                End If

            ElseIf TypeOf TALBEVELData.bi(BlockNo) Is SLBlock Then
                If e.Node.Text = "基本条件" Then
                    Panel1.Controls.Add(SLBlockForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    SLBlockForm.DataToControl_SLBK(TALBEVELData.bi(BlockNo))

                ElseIf e.Node.Text = "裏込材" Then
                    Panel1.Controls.Add(SLBlockForm.Panel2)
                    Panel1.Tag = "TabPage2"
                    SLBlockForm.DataToControl_U(TALBEVELData.bi(BlockNo))
                End If
            ElseIf TypeOf TALBEVELData.bi(BlockNo) Is ArbBlock Then
                If e.Node.Text = "基本条件" Then
                    Panel1.Controls.Add(ArbBlockForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    ArbBlockForm.DataToControl_ABK(TALBEVELData.bi(BlockNo))
                End If
            End If
            ' After a model view, this branch puts the input controls back, and clearing the flags
            ' makes the next selection read them into TALBEVELData.
            TreeView1.Focus()
            ModelViewFlag = 0
            MessageViewFlag = 0
            SkipFlag = 0
        ElseIf e.Node.Tag = "VIEW" And NetMode >= 0 Then
            Dim Parts As New AsPltParts
            If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
                ControlToData()
            End If
            If EmptyNameFlag = 1 Then
                Dim mbx As New MessageBoxEX("名称エラー", "名称が入力されていません。", MessageBoxImageEX.Err)
                mbx.ShowDialog()
                EmptyNameFlag = 0
                Exit Sub
            End If
            ' The selected node is the block node, so the block number is its own index.
            BlockNo = e.Node.Index
            DataToModel()
            ' On a result of 2 no model is built: the first page is loaded and its node is
            ' selected, which runs this handler again through the "OK" branch.
            If ModelErrorCheckOB(BlockNo) = 2 Then

                Panel1.Controls.Clear()
                If TypeOf TALBEVELData.bi(BlockNo) Is Caisson Then
                    Panel1.Controls.Add(CaissonForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    CaissonForm.DataToControl_CK(TALBEVELData.bi(BlockNo))
                    ' Each block type selects Nodes(0), the first page, after loading that same
                    ' page, so the re-entry shows what was just loaded.
                    TreeView1.SelectedNode = e.Node.Nodes(0)
                ElseIf TypeOf TALBEVELData.bi(BlockNo) Is LBlock Then
                    Panel1.Controls.Add(LBlockForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    LBlockForm.DataToControl_LBK(TALBEVELData.bi(BlockNo))
                    TreeView1.SelectedNode = e.Node.Nodes(0)
                ElseIf TypeOf TALBEVELData.bi(BlockNo) Is SLBlock Then
                    Panel1.Controls.Add(SLBlockForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    SLBlockForm.DataToControl_SLBK(TALBEVELData.bi(BlockNo))
                    TreeView1.SelectedNode = e.Node.Nodes(0)
                ElseIf TypeOf TALBEVELData.bi(BlockNo) Is ArbBlock Then
                    Panel1.Controls.Add(ArbBlockForm.Panel1)
                    Panel1.Tag = "TabPage1"
                    ArbBlockForm.DataToControl_ABK(TALBEVELData.bi(BlockNo))
                    TreeView1.SelectedNode = e.Node.Nodes(0)
                End If
                Exit Sub
            End If
            ' From here the steps match the single-block path in NodeMouseClick and end with
            ' ModelViewFlag set to 2.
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
        ElseIf e.Node.Tag = "ALLVIEW" And NetMode >= 0 Then
            Dim Parts As New AsPltParts
            If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
                ControlToData()
            End If
            If EmptyNameFlag = 1 Then
                Dim mbx As New MessageBoxEX("名称エラー", "名称が入力されていません。", MessageBoxImageEX.Err)
                mbx.ShowDialog()
                EmptyNameFlag = 0
                Exit Sub
            End If
            DataToModel()
            ' ModelErrorCheck receives a new ErrorLayer list on every call.
            ErrorLayer = New List(Of Boolean)

            If ModelErrorCheck(ErrorLayer) = 2 Then

                ' Example: an LBlock showing 裏込材 has Panel1.Tag TabPage3, so Nodes(2) of that
                ' block is selected and AfterSelect reloads it.
                If Panel1.Tag = "TabPage1" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(0)
                ElseIf Panel1.Tag = "TabPage2" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(1)
                ElseIf Panel1.Tag = "TabPage3" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(2)
                ElseIf Panel1.Tag = "TabPage4" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(3)
                ElseIf Panel1.Tag = "TabPage5" Then
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(4)
                End If
                Exit Sub
            End If
            ' After a passed check the whole structure is built and shown in ModelView in place of
            ' any input page.
            Create3DModel(Parts)
            Parts.SetLayerColor()
            Parts.MakeFace()
            Parts.CalVolume()
            Panel1.Controls.Clear()
            Panel1.Controls.Add(ModelView.Panel1)
            Panel1.Tag = "TabPage1"
            ModelView.GetPltParts(Parts)
            ModelView.ViewInit()
            ' The next selection sees 1 and does not call ControlToData, since ModelView's panel
            ' has no input controls to read.
            ModelViewFlag = 1
        End If
        ' Runs after every branch that did not exit early, including when the node's tag matches
        ' none of the three values.
        DispModelViewMenu()
    End Sub

End Class
