Imports System.IO

''' <summary>
''' The File menu on the main window: 新規, 開く, recent files, 上書き保存, 名前を付けて保存, the
''' unsaved-changes prompt and refused files. Save and recent files are disabled in evaluation
''' mode, so their handlers are run as the items' clicks run them.
''' </summary>
Public Class FileMenuTests
    Implements IDisposable

    Private ReadOnly m As MainForm = MainWindow()
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "FileMenu" & Guid.NewGuid().ToString("N"))
    Private ReadOnly project As String = Path.Combine(dir, "wall.ifm")
    Private ReadOnly recent As String(,) = GetAllSettings("IfcMaker_TALBEVEL", "Recent Files")

    ' A saved project with a caisson and an L-block, open in the main window.
    Public Sub New()
        Directory.CreateDirectory(dir)
        Dim r As New Root
        r.bi.Add(New Caisson With {.Name = "ケーソン1"})
        r.bi.Add(New LBlock With {.Name = "L型1"})
        writeXML(project, r)
        Menu("FOpenMenuItem_Click", Function(f) ChooseFile(f, project) OrElse Press(f, "いいえ"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
        DeleteSetting("IfcMaker_TALBEVEL", "Recent Files")
        For i As Integer = 0 To If(recent Is Nothing, -1, recent.GetUpperBound(0))
            SaveSetting("IfcMaker_TALBEVEL", "Recent Files", recent(i, 0), recent(i, 1))
        Next
    End Sub

    Private Function Blocks() As String()
        Return m.TALBEVELData.bi.Select(Function(b) b.Name).ToArray()
    End Function

    Private Function TreeBlocks() As String()
        Return m.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    <Fact>
    Public Sub OpenAndRecentItemBringTheSavedProjectBack()
        Assert.Equal({"ケーソン1", "L型1"}, Blocks())
        Assert.Equal({"ケーソン1", "L型1"}, TreeBlocks())
        Assert.Equal(5, m.TreeView1.Nodes(0).Nodes(0).Nodes.Count)
        Assert.Equal(project, m.fileName)
        Assert.EndsWith("wall.ifm", m.Text)
        Assert.Equal(project, m.FRecentMenuItem1.Text)

        Menu("FNewMenuItem_Click")
        Menu("FRecentMenuItem_Click", sender:=m.FRecentMenuItem1)
        Assert.Equal({"ケーソン1", "L型1"}, Blocks())
        Assert.Equal({"ケーソン1", "L型1"}, TreeBlocks())
        Assert.EndsWith("wall.ifm", m.Text)
    End Sub

    <Fact>
    Public Sub NewClearsTheBlocksAndTheTree()
        Assert.Empty(Menu("FNewMenuItem_Click"))
        Assert.Empty(m.TALBEVELData.bi)
        Assert.Equal("重力式", m.TreeView1.Nodes.Cast(Of TreeNode).Single().Text)
        Assert.Empty(TreeBlocks())
        Assert.Equal("", m.fileName)
        Assert.Equal("IfcMaker(重力式)", m.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesTheFileAndSaveAsTheChosenOne()
        m.TALBEVELData.bi(1).Name = "L型2"
        Assert.Empty(Menu("FSaveMenuItem_Click"))
        Dim r As New Root
        Assert.True(readXML(project, r))
        Assert.Equal("L型2", r.bi(1).Name)

        Dim other As String = Path.Combine(dir, "wall2.ifm")
        Menu("FSaveASMenuItem_Click", Function(f) ChooseFile(f, other))
        Assert.True(readXML(other, r))
        Assert.Equal({"ケーソン1", "L型2"}, r.bi.Select(Function(b) b.Name).ToArray())
        Assert.Equal(other, m.fileName)
        Assert.EndsWith("wall2.ifm", m.Text)
        Assert.Equal(other, m.FRecentMenuItem1.Text)
    End Sub

    ' 保存確認: キャンセル keeps the edited project, いいえ goes on without saving it.
    <Fact>
    Public Sub UnsavedChangesPromptCancelKeepsNoDiscards()
        m.TALBEVELData.bi(1).Name = "L型2"
        Dim shown = Menu("FNewMenuItem_Click", Function(f) Press(f, "キャンセル"))
        Assert.Equal("保存確認:", Assert.Single(shown))
        Assert.Equal({"ケーソン1", "L型2"}, Blocks())

        Menu("FNewMenuItem_Click", Function(f) Press(f, "いいえ"))
        Assert.Empty(m.TALBEVELData.bi)
        Dim r As New Root
        readXML(project, r)
        Assert.Equal("L型1", r.bi(1).Name)
    End Sub

    ' A file readXML or the import refuses leaves the open project, its title and the file that
    ' 上書き保存 writes as they were.
    <Fact>
    Public Sub RefusedOpenImportOrRecentFileKeepsTheProject()
        Dim memo As String = Path.Combine(dir, "memo.ifm")
        File.WriteAllText(memo, "memo")
        Dim title As String = m.Text
        Dim answer = Function(f As Form) ChooseFile(f, memo)

        Assert.Equal("ファイルエラー:ファイルを読み込むことができませんでした。", Menu("FOpenMenuItem_Click", answer).Last())
        Assert.Equal("ファイルエラー:ファイルを読み込むことができませんでした。", Menu("FOpenASMenuItem_Click", answer).Last())
        m.FRecentMenuItem1.Text = memo
        Assert.StartsWith("ファイルエラー:", Menu("FRecentMenuItem_Click", sender:=m.FRecentMenuItem1).Single())

        Assert.Equal(title, m.Text)
        Assert.Equal({"ケーソン1", "L型1"}, Blocks())
        Menu("FSaveMenuItem_Click")
        Assert.Equal("memo", File.ReadAllText(memo))
        Assert.Equal(project, m.fileName)
    End Sub

    ' 上書き保存 of an imported .TJ3 asks for an .ifm name and leaves the .TJ3 as it was, also in a
    ' folder whose name holds a dot.
    <Fact>
    Public Sub SaveOfAnImportAsksForAnIfmName()
        Dim folder As String = Path.Combine(dir, "v1.2")
        Directory.CreateDirectory(folder)
        Dim tj3 As String = Path.Combine(folder, "wall.TJ3")
        Dim lines As String() = {"BLOCK,SECTION,9,上部工,24.0,0,0,0", "PNT,0,0", "PNT,10,0", "PNT,10,2"}
        File.WriteAllLines(tj3, lines, Text.Encoding.GetEncoding("shift_jis"))
        Menu("FOpenASMenuItem_Click", Function(f) ChooseFile(f, tj3))
        Assert.Equal({"上部工"}, Blocks())

        Dim ifm As String = Path.Combine(dir, "wall3.ifm")
        Menu("FSaveMenuItem_Click", Function(f) ChooseFile(f, ifm))
        Assert.Equal(lines, File.ReadAllLines(tj3, Text.Encoding.GetEncoding("shift_jis")))
        Assert.Equal(ifm, m.fileName)
    End Sub
End Class
