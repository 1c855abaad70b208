' Handles the File menu: opening native .ifm files with readXML, importing TJ3/CJ3 files with
' readTALBEVEL, saving, saving under a new name, and the five-entry recent-files list kept in the
' registry through SaveSetting and GetSetting. The handlers share form state: TALBEVELData holds
' the model, fileName the current path, dataPath the dialogs' start folder, and TreeView1 mirrors
' the block list. Each load path calls DataUpdateCheck first, reads into a temporary Root, then
' replaces the model and rebuilds the tree. It then updates the recent list, refreshes the menus
' and title, and writes IFCMAKER.ORG. DataUpdateCheck detects unsaved edits by writing the model
' to IFCMAKER.EDT and comparing it with IFCMAKER.ORG through chk_data, so every load and save
' rewrites ORG as the new baseline.
Imports As_CustomControl.ACMButton
Imports OpenTK
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ' ファイルメニュー
    Private Sub FOpenMenuItem_Click(sender As Object, e As EventArgs) Handles FOpenMenuItem.Click
        Dim TempFile As String
        ' The read goes into a fresh Root, and TALBEVELData is replaced only on success. A failed read
        ' keeps the current model.
        Dim TempData As New Root
        Dim LoadResult As Boolean

        'データが更新されていれば確認
        If DataUpdateCheck() = True Then
            ' ファイルを開く
            OpenFileDialog1.FileName = ""
            ' dataPath is set by GetRecentFiles to the folder of a recent entry, or appPath\DATA
            ' when the list is empty, so the dialog opens near recently used data.
            OpenFileDialog1.InitialDirectory = dataPath
            OpenFileDialog1.Filter = "IfcMakerデータファイル(*.ifm)|*.ifm"
            OpenFileDialog1.Title = "開くファイルを選択してください"
            OpenFileDialog1.RestoreDirectory = True

            ' Canceling the dialog leaves the model, fileName, tree and title untouched, and the
            ' handler ends without further work.
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TempFile = OpenFileDialog1.FileName
                LoadResult = readXML(TempFile, TempData)
                If LoadResult = True Then
                    ' fileName changes only after a successful read; the Save handler uses it to
                    ' decide whether to prompt for a path.
                    fileName = OpenFileDialog1.FileName
                    TALBEVELData = TempData

                    'TreeView変更
                    TreeView1.Nodes.Clear()
                    ' The tags mark tree levels: the root gets "ALLVIEW", each block node "VIEW"
                    ' and each section node under a block "OK".
                    TreeView1.Nodes.Add("重力式")
                    TreeView1.Nodes(0).Tag = "ALLVIEW"
                    ' Tree node i under the root always matches TALBEVELData.bi(i). The child order for
                    ' each block type is fixed here and must match the order in the other two
                    ' loaders.
                    For i = 0 To TALBEVELData.bi.Count - 1
                        TreeView1.Nodes(0).Nodes.Add(TALBEVELData.bi(i).Name)
                        If TypeOf (TALBEVELData.bi(i)) Is Caisson Then
                            ' A Caisson gets five section nodes, an LBlock three, an SLBlock two
                            ' and an ArbBlock one. A block of any other type gets none, so the tag
                            ' loop below runs zero times for it.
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
                        TreeView1.Nodes(0).Nodes(i).Tag = "VIEW"
                        ' Tags every section node just added under block i, however many the block
                        ' type produced.
                        For k = 0 To TreeView1.Nodes(0).Nodes(i).Nodes.Count - 1
                            TreeView1.Nodes(0).Nodes(i).Nodes(k).Tag = "OK"
                        Next
                    Next

                    ' Expanding the whole tree shows every block's sections right after loading.
                    TreeView1.ExpandAll()
                    'メニュー表示
                    Call UpdateFileMenu(TempFile)

                    ' SkipFlag is set to 1 before the selection is moved. While it is nonzero,
                    ' Save, Save As and DataUpdateCheck skip ControlToData, so control values are
                    ' not copied back over the freshly loaded model.
                    SkipFlag = 1
                    ' The Count check keeps Nodes(0).Nodes(0) from being indexed when the file
                    ' holds no blocks. In that case the tree shows only the root and BlockNo is
                    ' left as it was.
                    If TALBEVELData.bi.Count > 0 Then
                        BlockNo = 0
                        ' Selects the first section of block 0 and then the root, so the selection
                        ' ends on the root node with BlockNo = 0.
                        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(0)
                        TreeView1.SelectedNode = TreeView1.Nodes(0)
                        TreeView1.Focus()
                    End If
                Else
                    'ファイル読み込み失敗
                    Dim MessageEX As New MessageBoxEX("ファイルエラー", "ファイルを読み込むことができませんでした。", MessageBoxImageEX.Err)
                    Call MessageEX.ShowDialog()
                    MessageEX.Dispose()
                    Exit Sub
                End If

                ' Menus are refreshed only after TALBEVELData has been replaced, so they reflect
                ' the new model.
                Call DispBlockMenu()
                Call DispModelViewMenu()
                'タイトル・タイトルバー表示
                ' The title shows only the last path segment. For example, "C:\data\wall.ifm"
                ' gives "wall.ifm".
                Dim strArray() As String = fileName.Split("\"c)
                Me.Text = "IfcMaker(重力式) - " & strArray(strArray.Count - 1)

                ' Writing IFCMAKER.ORG right after loading makes the loaded model the baseline
                ' that DataUpdateCheck compares against.
                writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Imports a TJ3 or CJ3 file with readTALBEVEL. It follows the same sequence as the .ifm open
    ''' handler, with an extra warning step and color and length adjustments after the read.
    ''' </summary>
    Private Sub FOpenASMenuItem_Click(sender As Object, e As EventArgs) Handles FOpenASMenuItem.Click
        Dim TempFile As String
        Dim TempData As New Root
        Dim LoadResult As Boolean

        'データが更新されていれば確認
        If DataUpdateCheck() = True Then
            ' ファイルを開く
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.InitialDirectory = dataPath
            ' Only the two import extensions are offered. The result is kept in memory, and Save
            ' later asks for an .ifm path instead of overwriting the imported file.
            OpenFileDialog1.Filter = "重力式システムファイル(*.TJ3;*.CJ3)|*.TJ3;*.CJ3"
            OpenFileDialog1.Title = "開くファイルを選択してください"
            OpenFileDialog1.RestoreDirectory = True

            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TempFile = OpenFileDialog1.FileName
                LoadResult = readTALBEVEL(TempFile, TempData)
                If LoadResult = True Then
                    fileName = OpenFileDialog1.FileName
                    TALBEVELData = TempData
                    For i = 0 To TALBEVELData.bi.Count - 1
                        ' Blocks with Tp 4 or 8 trigger one notice that they were read as
                        ' rectangular arbitrary shapes whose volume and centroid differ from the
                        ' source system. Exit For shows it at most once per import, however many
                        ' such blocks exist.
                        If TALBEVELData.bi(i).Tp = 4 Or TALBEVELData.bi(i).Tp = 8 Then
                            Dim messageEx As New MessageBoxEX(
                                "注意事項",
                                "直立消波ブロックは対応していないため、任意形状として矩形を読み込んでいます。" + vbCrLf +
                                "体積や重心は、重力式システムとは異なる結果となっていますので、注意してください。", 1)
                            messageEx.ShowDialog()
                            messageEx.Dispose()
                            Exit For
                        End If
                    Next

                    ' Only data imported through readTALBEVEL gets InitColor and ArbBlockChgLength.
                    ' Files read with readXML are used as stored.
                    Call InitColor(TALBEVELData)
                    Call ArbBlockChgLength(TALBEVELData)

                    'TreeView変更
                    TreeView1.Nodes.Clear()
                    TreeView1.Nodes.Add("重力式")
                    TreeView1.Nodes(0).Tag = "ALLVIEW"
                    ' The tree is rebuilt with the same node order and tags as the .ifm loader, so
                    ' node i under the root still matches TALBEVELData.bi(i).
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
                        TreeView1.Nodes(0).Nodes(i).Tag = "VIEW"
                        For k = 0 To TreeView1.Nodes(0).Nodes(i).Nodes.Count - 1
                            TreeView1.Nodes(0).Nodes(i).Nodes(k).Tag = "OK"
                        Next
                    Next

                    TreeView1.ExpandAll()
                    'メニュー表示
                    Call UpdateFileMenu(TempFile)

                    ' As in the .ifm loader, SkipFlag = 1 keeps the save paths from copying
                    ' control values back before the new selection takes effect.
                    SkipFlag = 1
                    If TALBEVELData.bi.Count > 0 Then
                        BlockNo = 0
                        TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(0)
                        TreeView1.SelectedNode = TreeView1.Nodes(0)
                        TreeView1.Focus()
                    End If

                Else
                    'ファイル読み込み失敗
                    Dim MessageEX As New MessageBoxEX("ファイルエラー", "ファイルを読み込むことができませんでした。", MessageBoxImageEX.Err)
                    Call MessageEX.ShowDialog()
                    MessageEX.Dispose()
                    Exit Sub
                End If

                Call DispBlockMenu()
                Call DispModelViewMenu()
                'タイトル・タイトルバー表示
                Dim strArray() As String = fileName.Split("\"c)
                Me.Text = "IfcMaker(重力式) - " & strArray(strArray.Count - 1)

                ' The imported and adjusted model becomes the ORG baseline, so an import right
                ' after loading is not reported as unsaved.
                writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves to the current path, or asks for one when there is none or the current file is an
    ''' import.
    ''' </summary>
    Private Sub FSaveMenuItem_Click(sender As Object, e As EventArgs) Handles FSaveMenuItem.Click
        ' Control values are copied into TALBEVELData only while the model view, message view and
        ' SkipFlag are all 0.
        If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
            Call ControlToData()
        End If

        ' An empty fileName means nothing has been opened or saved yet, so the user is prompted
        ' with the default name ifcmakerdata.ifm.
        If fileName = "" Then
            SaveFileDialog1.FileName = "ifcmakerdata.ifm"
            SaveFileDialog1.InitialDirectory = dataPath
            SaveFileDialog1.Filter = "IfcMakerデータファイル(*.ifm)|*.ifm"
            SaveFileDialog1.Title = "保存するファイルを選択してください"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                writeXML(SaveFileDialog1.FileName, TALBEVELData)
                fileName = SaveFileDialog1.FileName
                Call UpdateFileMenu(fileName)
            Else
                ' A canceled dialog jumps past the title update and the ORG rewrite, so the data
                ' still counts as unsaved.
                GoTo outFunction
            End If
        Else
            Dim TmpName() As String

            ' Splits the bare file name at dots, and element 1 is taken as the extension. For
            ' example, "wall.TJ3" gives ("wall", "TJ3"), so the prompt suggests "wall.ifm" instead
            ' of overwriting the imported file.
            TmpName = System.IO.Path.GetFileName(fileName).Split(".")
            If TmpName(1) = "TJ3" Or TmpName(1) = "CJ3" Then
                Dim TmpStr() As String = TmpName(0).Split("\"c)

                SaveFileDialog1.FileName = TmpStr(TmpStr.Length - 1) & ".ifm"
                SaveFileDialog1.InitialDirectory = dataPath
                SaveFileDialog1.Filter = "IfcMakerデータファイル(*.ifm)|*.ifm"
                SaveFileDialog1.Title = "保存するファイルを選択してください"
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    writeXML(SaveFileDialog1.FileName, TALBEVELData)
                    fileName = SaveFileDialog1.FileName
                    Call UpdateFileMenu(fileName)
                Else
                    GoTo outFunction
                End If
            Else
                ' A native .ifm file is overwritten in place without a dialog. UpdateFileMenu
                ' still runs so this file moves to the top of the recent list.
                writeXML(fileName, TALBEVELData)
                Call UpdateFileMenu(fileName)
            End If
        End If

        'タイトル・タイトルバー表示
        Dim strArray() As String = fileName.Split("\"c)
        Me.Text = "IfcMaker(重力式) - " & strArray(strArray.Count - 1)
        ' After any completed save, ORG is rewritten with the saved model, so the next
        ' DataUpdateCheck finds no difference.
        writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)

outFunction:
    End Sub

    ''' <summary>
    ''' Always prompts for a path, and suggests the current base name with an .ifm extension.
    ''' </summary>
    Private Sub FSaveASMenuItem_Click(sender As Object, e As EventArgs) Handles FSaveASMenuItem.Click
        ' ControlToData runs before the dialog, so control values have already been copied into
        ' the model even if the user then cancels.
        If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
            Call ControlToData()
        End If

        If fileName = "" Then
            SaveFileDialog1.FileName = "ifcmakerdata.ifm"
        Else
            Dim TempStr() As String = fileName.Split("\"c)
            Dim TmpName() As String

            ' The suggested name comes from the last path segment up to its first dot. For
            ' example, "C:\data\wall.TJ3" suggests "wall.ifm".
            TmpName = TempStr(TempStr.Length - 1).Split(".")
            SaveFileDialog1.FileName = TmpName(0) & ".ifm"
        End If

        ' ファイルを保存する
        SaveFileDialog1.InitialDirectory = dataPath
        SaveFileDialog1.Filter = "IfcMakerデータファイル(*.ifm)|*.ifm"
        SaveFileDialog1.Title = "保存するファイルを選択してください"
        ' On cancel, fileName, the title, the recent list and ORG all stay as they were.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            writeXML(SaveFileDialog1.FileName, TALBEVELData)
            fileName = SaveFileDialog1.FileName
            Call UpdateFileMenu(fileName)

            'タイトル・タイトルバー表示
            Dim strArray() As String = fileName.Split("\"c)
            Me.Text = "IfcMaker(重力式) - " & strArray(strArray.Count - 1)
            writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all five recent-file items. It works out which one was clicked by
    ''' comparing sender with each item.
    ''' </summary>
    Private Sub FRecentMenuItem_Click(sender As Object, e As EventArgs) Handles FRecentMenuItem5.Click, FRecentMenuItem4.Click, FRecentMenuItem3.Click, FRecentMenuItem2.Click, FRecentMenuItem1.Click
        Dim TempFile As String = ""
        Dim TempData As New Root

        If DataUpdateCheck() = True Then
            If sender Is FRecentMenuItem1 Then
                ' Each item's Text holds the full path written by GetRecentFiles, so it is used
                ' directly as the file to open.
                TempFile = FRecentMenuItem1.Text
            End If
            If sender Is FRecentMenuItem2 Then
                TempFile = FRecentMenuItem2.Text
            End If
            If sender Is FRecentMenuItem3 Then
                TempFile = FRecentMenuItem3.Text
            End If
            If sender Is FRecentMenuItem4 Then
                TempFile = FRecentMenuItem4.Text
            End If
            If sender Is FRecentMenuItem5 Then
                TempFile = FRecentMenuItem5.Text
            End If


            ' Tries the native format first and falls back to readTALBEVEL. When the fallback succeeds,
            ' TempData holds the imported data used in the Else branch.
            If readXML(TempFile, TempData) = True Then
                'ファイル読み込み成功
                fileName = TempFile
                TALBEVELData = TempData

                'TreeView変更
                TreeView1.Nodes.Clear()
                TreeView1.Nodes.Add("重力式")
                TreeView1.Nodes(0).Tag = "ALLVIEW"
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
                    TreeView1.Nodes(0).Nodes(i).Tag = "VIEW"
                    For k = 0 To TreeView1.Nodes(0).Nodes(i).Nodes.Count - 1
                        TreeView1.Nodes(0).Nodes(i).Nodes(k).Tag = "OK"
                    Next
                Next
                TreeView1.ExpandAll()

                'メニュー表示
                Call UpdateFileMenu(TempFile)

                SkipFlag = 1
                If TALBEVELData.bi.Count > 0 Then
                    BlockNo = 0
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(0)
                    TreeView1.SelectedNode = TreeView1.Nodes(0)
                    TreeView1.Focus()
                End If

            ElseIf readTALBEVEL(TempFile, TempData) = False Then
                Dim MessageEX As New MessageBoxEX("ファイルエラー", "ファイルを読み込むことができませんでした。" + Environment.NewLine + "ファイルが存在しているか確認してください。", MessageBoxImageEX.Err)
                Call MessageEX.ShowDialog()
                MessageEX.Dispose()

                'レジストリより消す
                If sender Is FRecentMenuItem1 Then
                    DeleteSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile1")
                End If
                If sender Is FRecentMenuItem2 Then
                    DeleteSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile2")
                End If
                If sender Is FRecentMenuItem3 Then
                    DeleteSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile3")
                End If
                If sender Is FRecentMenuItem4 Then
                    DeleteSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile4")
                End If
                If sender Is FRecentMenuItem5 Then
                    DeleteSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile5")
                End If
                ' Renumbers the remaining entries as RecentFile1..n, in the order GetAllSettings
                ' returns them, and then removes the leftover key at n+1. For example, with three
                ' entries and RecentFile2 deleted, two rows remain and are written to RecentFile1
                ' and RecentFile2, and RecentFile3 (UBound 1 + 2) is deleted.
                Dim settings = GetAllSettings("IfcMaker_TALBEVEL", "Recent Files")
                If settings IsNot Nothing Then
                    For i = 0 To UBound(settings, 1)
                        SaveSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile" & i + 1, settings(i, 1))
                    Next i
                    If GetSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile" & UBound(settings, 1) + 2, "") <> "" Then
                        DeleteSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile" & UBound(settings, 1) + 2)
                    End If
                End If
                ' All five items are hidden first. GetRecentFiles then shows only those whose key
                ' still exists, so a removed entry vanishes from the menu.
                FRecentMenuItem1.Visible = False
                FRecentMenuItem2.Visible = False
                FRecentMenuItem3.Visible = False
                FRecentMenuItem4.Visible = False
                FRecentMenuItem5.Visible = False
                'getRecentfilesでメニュー表示
                Call GetRecentFiles()
                ' After a failed open, the model, title and ORG baseline are left as they were.
                Exit Sub
            Else
                ' readTALBEVEL succeeded on a file readXML rejected. From here the steps match the
                ' TJ3/CJ3 import handler, including the one-time Tp 4/8 notice and the color and
                ' length adjustments.
                fileName = TempFile
                TALBEVELData = TempData
                For i = 0 To TALBEVELData.bi.Count - 1
                    If TALBEVELData.bi(i).Tp = 4 Or TALBEVELData.bi(i).Tp = 8 Then
                        Dim messageEx As New MessageBoxEX(
                            "注意事項",
                            "直立消波ブロックは対応していないため、任意形状として矩形を読み込んでいます。" + vbCrLf +
                            "体積や重心は、重力式システムとは異なる結果となっていますので、注意してください。", 1)
                        messageEx.ShowDialog()
                        messageEx.Dispose()
                        Exit For
                    End If
                Next
                ' WGVデフォルトカラー設定変更
                Call InitColor(TALBEVELData)
                Call ArbBlockChgLength(TALBEVELData)
                'TreeView変更
                TreeView1.Nodes.Clear()
                TreeView1.Nodes.Add("重力式")
                TreeView1.Nodes(0).Tag = "ALLVIEW"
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
                    TreeView1.Nodes(0).Nodes(i).Tag = "VIEW"
                    For k = 0 To TreeView1.Nodes(0).Nodes(i).Nodes.Count - 1
                        TreeView1.Nodes(0).Nodes(i).Nodes(k).Tag = "OK"
                    Next
                Next
                TreeView1.ExpandAll()
                'メニュー表示
                Call UpdateFileMenu(TempFile)

                SkipFlag = 1
                If TALBEVELData.bi.Count > 0 Then
                    BlockNo = 0
                    TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(BlockNo).Nodes(0)
                    TreeView1.SelectedNode = TreeView1.Nodes(0)
                    TreeView1.Focus()
                End If

            End If

            ' Runs for both successful branches; the failure branch has already exited.
            Call DispBlockMenu()
            Call DispModelViewMenu()

            Dim strArray() As String = fileName.Split("\"c)
            Me.Text = "IfcMaker(重力式) - " & strArray(strArray.Count - 1)
            writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)
        End If
    End Sub

    ''' <summary>
    ''' Moves FileName to the top of the recent list. The position is looked up first, then the
    ''' entries above it are shifted down and the name is written to slot 1, and finally the menu is
    ''' rebuilt from the registry.
    ''' </summary>
    Sub UpdateFileMenu(ByVal FileName As String)
        Dim TempNPos As Integer

        'ファイル名がもし最近使用したファイルのリストにすでに存在するならば削除する
        Call OnRecentFilesList(FileName, TempNPos)

        'ファイル名をレジストリ内最近使用したファイル名一覧に書き込む
        WriteRecentFiles(FileName, TempNPos)

        ' 取得してメニューに配置
        GetRecentFiles()

    End Sub
    ''' <summary>
    ''' Looks for FileName among the menu item texts, not in the registry. On a match it returns -1
    ''' and sets npos to that slot (1 to 5); otherwise it returns 0 and sets npos to 5, so the
    ''' oldest slot is the one replaced.
    ''' </summary>
    Function OnRecentFilesList(ByVal FileName As String, ByRef npos As Integer) As Integer
        'ファイル名がお気に入りフォルダのリストに存在するならば -1 が結果とし返る
        '連番は npos に格納
        Dim FileIsAlreadyInRecentList As Integer
        If FRecentMenuItem1.Text = FileName Then
            FileIsAlreadyInRecentList = -1
            npos = 1
        ElseIf FRecentMenuItem2.Text = FileName Then
            FileIsAlreadyInRecentList = -1
            npos = 2
        ElseIf FRecentMenuItem3.Text = FileName Then
            FileIsAlreadyInRecentList = -1
            npos = 3
        ElseIf FRecentMenuItem4.Text = FileName Then
            FileIsAlreadyInRecentList = -1
            npos = 4
        ElseIf FRecentMenuItem5.Text = FileName Then
            FileIsAlreadyInRecentList = -1
            npos = 5
        Else
            FileIsAlreadyInRecentList = 0
            npos = 5
        End If
        OnRecentFilesList = FileIsAlreadyInRecentList
    End Function
    ''' <summary>
    ''' Shifts registry entries 1 to npos-1 down by one slot, then writes OpenFileName to
    ''' RecentFile1. For a file already at slot 3, 2 moves to 3 and 1 moves to 2, overwriting the
    ''' old copy so no duplicate remains. For a new file (npos 5), entries 1 to 4 move to 2 to 5 and
    ''' the old entry 5 is lost, so the list holds at most five.
    ''' </summary>
    Sub WriteRecentFiles(ByVal OpenFileName As String, ByVal npos As Integer)
        Dim KeyName As String
        Dim stmp As String
        Dim i As Integer

        'レジストリ内の最近開いたファイル名一覧は、一行ずつ繰り下げる
        For i = npos - 1 To 1 Step -1
            KeyName = "RecentFile" & i
            stmp = GetSetting("IfcMaker_TALBEVEL", "Recent Files", KeyName, "")
            If stmp <> "" Then
                KeyName = "RecentFile" & (i + 1)
                SaveSetting("IfcMaker_TALBEVEL", "Recent Files", KeyName, stmp)
            End If
        Next

        '写し終わったら、最新データファイルを設定データに書き込む
        SaveSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile1", OpenFileName)

    End Sub
    ''' <summary>
    ''' Reads the recent entries from the registry into the five menu items and sets dataPath for
    ''' the file dialogs.
    ''' </summary>
    Sub GetRecentFiles()
        ' With no RecentFile1 value, dataPath falls back to appPath\DATA and the menu items are
        ' left unchanged.
        If GetSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile1", "") = Nothing Then
            dataPath = appPath & "\DATA"
            Exit Sub
        End If
        dataPath = GetSetting("IfcMaker_TALBEVEL", "Recent Files", "RecentFile1", "")
        Dim i As Integer
        Dim nLen As Integer = Len(dataPath)
        ' Scans backward for the last backslash and keeps the path up to and including it. For
        ' "C:\d\a.ifm" (10 characters) the backslash is found at i = 5, and Left keeps 5
        ' characters, "C:\d\".
        For i = 0 To nLen - 1
            If "\" = Mid(dataPath, nLen - i, 1) Then
                Exit For
            End If
        Next
        dataPath = Strings.Left(dataPath, nLen - i)

        Dim settings = GetAllSettings("IfcMaker_TALBEVEL", "Recent Files")
        ' The value left in dataPath is the folder of the first row GetAllSettings returns. Row
        ' column 0 holds the key name and column 1 the stored path.
        dataPath = System.IO.Path.GetDirectoryName(settings(0, 1))
        ' Each row is matched by key name, so it reaches the right menu item whatever order the
        ' rows come in. Items whose key is absent keep their current text and visibility.
        For i = 0 To UBound(settings, 1)
            If settings(i, 0).Equals("RecentFile1") Then
                FRecentMenuItem1.Text = settings(i, 1)
                FRecentMenuItem1.Visible = True
            End If
            If settings(i, 0).Equals("RecentFile2") Then
                FRecentMenuItem2.Text = settings(i, 1)
                FRecentMenuItem2.Visible = True
            End If
            If settings(i, 0).Equals("RecentFile3") Then
                FRecentMenuItem3.Text = settings(i, 1)
                FRecentMenuItem3.Visible = True
            End If
            If settings(i, 0).Equals("RecentFile4") Then
                FRecentMenuItem4.Text = settings(i, 1)
                FRecentMenuItem4.Visible = True
            End If
            If settings(i, 0).Equals("RecentFile5") Then
                FRecentMenuItem5.Text = settings(i, 1)
                FRecentMenuItem5.Visible = True
            End If

        Next i

    End Sub

    ' ファイルメニュー >> 終了をクリックされたとき
    Private Sub FExitMenuItem_Click(sender As Object, e As EventArgs) Handles FExitMenuItem.Click
        ' アプリケーションを終了する
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True when the caller may go on to replace the model. It returns False when the user
    ''' cancels the save prompt or its file dialog.
    ''' </summary>
    Function DataUpdateCheck() As Boolean
        ' Control values are copied into the model and DataToModel runs before the snapshot. The
        ' EDT file therefore holds the current state for comparison with the ORG baseline.
        If ModelViewFlag = 0 And MessageViewFlag = 0 And SkipFlag = 0 Then
            Call ControlToData()
        End If
        Call DataToModel()
        writeXML(appPath & "\IFCMAKER.EDT", TALBEVELData)

        ' A True result from chk_data on the two files leads to the three-way save prompt.
        If chk_data(appPath & "\IFCMAKER.EDT",
                    appPath & "\IFCMAKER.ORG") = True Then
            Dim messageEx As New MessageBoxYNC(
                    "保存確認",
                    "データが更新されています。保存しますか。", 0, 1)
            messageEx.ShowDialog()
            ' YES saves the model. NO falls through to return True without saving. Any other
            ' result returns False, so the caller aborts its open.
            If messageEx.result = ufcYNC.YES Then
                If fileName = "" Then
                    SaveFileDialog1.FileName = "ifcmakerdata.ifm"
                    ' Here the dialog starts with an empty InitialDirectory, whereas the other
                    ' save prompts start at dataPath.
                    SaveFileDialog1.InitialDirectory = ""
                    SaveFileDialog1.Filter = "IfcMakerデータファイル(*.ifm)|*.ifm"
                    SaveFileDialog1.Title = "保存するファイルを選択してください"
                    If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        writeXML(SaveFileDialog1.FileName, TALBEVELData)
                        fileName = SaveFileDialog1.FileName
                        Dim strArray() As String = fileName.Split("\"c)
                        Me.Text = "IfcMaker(重力式) - " & strArray(strArray.Count - 1)
                        Call UpdateFileMenu(fileName)
                    Else
                        Return False
                    End If
                Else
                    Dim TmpName() As String
                    TmpName = System.IO.Path.GetFileName(fileName).Split(".")
                    ' Besides TJ3 and CJ3, an "ifmd" extension also forces a prompt for a new .ifm
                    ' path here.
                    If TmpName(1) = "ifmd" Or TmpName(1) = "TJ3" Or TmpName(1) = "CJ3" Then
                        Dim TmpStr() As String = TmpName(0).Split("\"c)
                        SaveFileDialog1.FileName = TmpStr(TmpStr.Length - 1) & ".ifm"
                        SaveFileDialog1.InitialDirectory = dataPath
                        SaveFileDialog1.Filter = "IfcMakerデータファイル(*.ifm)|*.ifm"
                        SaveFileDialog1.Title = "保存するファイルを選択してください"
                        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Call writeXML(SaveFileDialog1.FileName, TALBEVELData)
                            fileName = SaveFileDialog1.FileName
                            Call UpdateFileMenu(fileName)
                        Else
                            Return False
                        End If
                    Else
                        writeXML(fileName, TALBEVELData)
                        Call UpdateFileMenu(fileName)
                    End If
                End If
                ' After a successful save, ORG is rewritten so the just-saved state becomes the
                ' new baseline.
                writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)

            ElseIf messageEx.result = ufcYNC.NO Then

            Else
                Return False
            End If
        End If

        Return True
    End Function


End Class
