Imports System.IO
Imports System.Reflection

''' <summary>
''' The start (My.MyApplication's Startup) and the updater it shares with the Help menu.
''' </summary>
Public Class StartTests
    Private ReadOnly progDir As String = IfcMakerTALBEVEL.My.MyProject.Application.Info.DirectoryPath

    <Fact>
    Public Sub StartupChecksTheConverterReadsTheVersionAndRunsTheUpdater()
        ' Under the test host Application.StartupPath, where the start runs the updater from, is the
        ' host's folder: the program's updater stands there for this start.
        Dim updater As String = Path.Combine(Application.StartupPath, "AutoVerUp.exe")
        File.Copy(Path.Combine(progDir, "AutoVerUp.exe"), updater, True)
        AllGlobalValue.SystemVer = Nothing
        Dim app = IfcMakerTALBEVEL.My.MyProject.Application
        Try
            Dim shown = AnswerBoxes(Sub() app.GetType().GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {Nothing, Nothing}))
            Assert.Empty(shown)
        Finally
            File.Delete(updater)
        End Try
        Assert.Equal(File.ReadAllLines(Path.Combine(progDir, "SYSVER.DAT"))(0), AllGlobalValue.SystemVer)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is frmSplash AndAlso f.Visible)
    End Sub

    ' Unsaved changes of earlier jobs are let go (いいえ) before the updater runs.
    <Fact>
    Public Sub UpdateMenuRunsTheUpdaterBesideTheProgram()
        Dim shown = Menu("HpUpdateMenuItem_Click", Function(f) Press(f, "いいえ"))
        Assert.All(shown, Sub(s) Assert.Equal("保存確認:", s))
        Assert.True(MainWindow().Visible)
    End Sub

    ' The change-log address is the seventh line of the updater's AutoVerUp.inf; with no browser on
    ' the machine the item shows the error box, as the other help items do, and the program goes on.
    <Fact>
    Public Sub ChangeLogMenuOpensTheAddressOrShowsTheError()
        Assert.StartsWith("https://", File.ReadAllLines(Path.Combine(progDir, "AutoVerUp.inf"), Text.Encoding.GetEncoding("shift_jis"))(6))
        Dim shown = Menu("HpChangeLogMenuItem_Click")
        Assert.Equal("エラー", Assert.Single(shown).Split(":"c)(0))
        Assert.True(MainWindow().Visible)
    End Sub
End Class
