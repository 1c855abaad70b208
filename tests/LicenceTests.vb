Imports System.IO
Imports System.Reflection

''' <summary>
''' Licence start, registration and NetKey.DAT with the refusing AECLicense2 stand-in. Modal
''' boxes the code opens are answered by a timer (Ui.AnswerBoxes), so no test waits on a box.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' The current folder is a process-wide setting. Dispose puts it back before deleting tmpDir,
    ''' which is still the current folder at that point.
    ''' </summary>
    Private ReadOnly oldDir As String = Environment.CurrentDirectory
    Private ReadOnly tmpDir As String = Path.Combine(Path.GetTempPath(), "licence" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Bare file names such as AECPRO.KEY and NetKey.DAT then resolve inside tmpDir, so every
        ' test starts without those files.
        Directory.CreateDirectory(tmpDir)
        ' MainForm_Load points the current folder at the program folder before StartActivation.
        Environment.CurrentDirectory = tmpDir
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = oldDir
        Directory.Delete(tmpDir, True)
    End Sub

    ''' <summary>
    ''' Evaluation mode is checked as a whole: SP_MODE and NetMode are −1 and the evaluation notice
    ''' was shown. Save, save-as, the first and fifth recent items, model output and Button1 are all
    ''' disabled.
    ''' </summary>
    Private Shared Sub AssertEvaluationMode(shown As List(Of String))
        Assert.Equal(-1, SP_MODE)
        Assert.Equal(-1, NetMode)
        Assert.Contains(shown, Function(s) s.StartsWith("評価版:本システムは、評価版モードで動作します。"))
        Dim m As MainForm = IfcMakerTALBEVEL.My.MyProject.Forms.MainForm
        Assert.False(m.FSaveMenuItem.Enabled)
        Assert.False(m.FSaveASMenuItem.Enabled)
        Assert.False(m.FRecentMenuItem1.Enabled)
        Assert.False(m.FRecentMenuItem5.Enabled)
        Assert.False(m.ModelOutputMenuItem.Enabled)
        Assert.False(m.Button1.Enabled)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub StartEndsInEvaluationMode(withKey As Boolean)
        ' Mode 2 in AECPRO.KEY takes the web login.
        If withKey Then File.WriteAllText("AECPRO.KEY", "0123456789AB" & vbCrLf & "2" & vbCrLf)
        Dim m As MainForm = IfcMakerTALBEVEL.My.MyProject.Forms.MainForm
        ' StartActivation is private, so reflection finds it by name and invokes it with no
        ' arguments. AnswerBoxes collects what the boxes showed.
        Dim start As MethodInfo = GetType(MainForm).GetMethod("StartActivation", BindingFlags.NonPublic Or BindingFlags.Instance)

        Dim shown = AnswerBoxes(Sub() start.Invoke(m, Nothing))

        AssertEvaluationMode(shown)
    End Sub

    <Fact>
    Public Sub VersionFormShowsVersionAndRegistrationStaysEvaluation()
        ' A new licence object and NetMode −1 start registration from evaluation mode.
        AllGlobalValue.SystemVer = "9.8.7"
        g_WebLicense = New AECLicense2.Class1
        NetMode = -1
        ' The key file lives in the program folder, not the current folder, so the temp folder's
        ' cleanup does not remove it and Finally deletes it instead.
        Dim keyFile As String = IfcMakerTALBEVEL.My.MyProject.Application.Info.DirectoryPath & "\AECPRO.KEY"
        Dim v As New HpVersionForm
        v.Show()
        Try
            Assert.Equal("9.8.7", v.LblVersion.Text)

            Dim typed As Boolean() = Nothing
            ' The answer returns False for any other form. For the user form it picks インターネット,
            ' records whether the three fields are enabled, fills all fields and presses OK.
            Dim shown = AnswerBoxes(Sub() v.UserSet_Button.PerformClick(),
                                    Function(f)
                                        If Not TypeOf f Is HpUserSetForm Then Return False
                                        Dim u As HpUserSetForm = f
                                        ' インターネット opens the user fields.
                                        u.RdoMode3.PerformClick()
                                        typed = {u.TxtName.Enabled, u.TxtID.Enabled, u.TxtPass.Enabled}
                                        u.TxtSrial.Text = "PPPPS0000D00"
                                        u.TxtName.Text = "name"
                                        u.TxtID.Text = "id"
                                        u.TxtPass.Text = "pass"
                                        u.OK_Button.PerformClick()
                                        Return True
                                    End Function)

            Assert.Equal({True, True, True}, typed)
            AssertEvaluationMode(shown)
            ' The key file's second line holds the mode. "-1" shows that registration left the
            ' program in evaluation mode.
            Assert.Equal("-1", File.ReadAllLines(keyFile)(1))
        Finally
            v.Dispose()
            If File.Exists(keyFile) Then File.Delete(keyFile)
        End Try
    End Sub

    <Fact>
    Public Sub HandWrittenNetKeyPassesNoCheck()
        g_WebLicense = New AECLicense2.Class1
        SP_MODE = -1
        ' The count is seconds since 1970 in local time. The limit is set 86400 s (one day) ahead,
        ' so an expired limit is not what makes the check fail.
        Dim now As Long = DateDiff("s", "1970/1/1 0:0:0", Date.Now)
        ' Program number, NIC text, limit, last check, ON, LMDate: all in order, but not encrypted.
        File.WriteAllText("NetKey.DAT", ProgramNum & "＊＊" & (now + 86400) & "＊" & now & "＊ON＊2099/12/31" & vbCrLf,
                          System.Text.Encoding.GetEncoding("shift_jis"))

        Dim avoid As Boolean = False
        Dim check, lcheck As Integer
        Dim shown = AnswerBoxes(Sub()
                                    check = NetKey_Check(avoid)
                                    ' The NetMode 99 check refuses it and deletes it.
                                    lcheck = NetKey_LCheck()
                                End Sub)

        ' Both checks return −1, avoid stays False, the file is deleted and no box is shown.
        Assert.Equal(-1, check)
        Assert.False(avoid)
        Assert.Equal(-1, lcheck)
        Assert.False(File.Exists("NetKey.DAT"))
        Assert.Empty(shown)
    End Sub
End Class
