' Runs startup checks before the main form opens. If IfcConverter.exe is missing from the program
' folder, it shows an error and ends. It then reads SYSVER.DAT with code page 932 into
' AllGlobalValue.SystemVer, shows the splash form and runs AutoVerUp.exe, passing the saved
' VerCheckFlag setting. When the application is launched again while it is running, the running
' instance shows an "already running" message.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace My
 Partial Class MyApplication
    ''' <summary>
    ''' 起動時の処理
    ''' </summary>
    Private Sub MyApplication_Startup(sender As Object,
        e As ApplicationServices.StartupEventArgs) Handles Me.Startup

        ' Holds the error text; any non-empty text after the checks stops startup.
        Dim setstr As String = ""

        If Dir$(My.Application.Info.DirectoryPath & "\" & "IfcConverter.exe") = "" Then
            setstr = setstr & "実行ファイル(IfcConverter.exe)が見つかりません。" & ControlChars.CrLf
        End If

        ' End below ends the process at once, so the main form never loads.
        If Len(setstr) > 0 Then
            setstr = setstr & "セットアップが正常に行われていない可能性があります。" &
                             ControlChars.CrLf &
                             "システムを終了します。"
            With New MessageBoxEX("エラー", setstr, MessageBoxExButtons.OK)
                .ShowDialog()
                .Dispose()
            End With
            End
        End If

        'System ver
        Dim r As System.IO.StreamReader =
            My.Computer.FileSystem.OpenTextFileReader(
                My.Application.Info.DirectoryPath & "\" & "SYSVER.DAT",
                System.Text.Encoding.GetEncoding(932))
        ' Only the first line of the file is kept as the version string.
        Dim fStr As String = r.ReadLine
        r.Close()
        AllGlobalValue.SystemVer = fStr


        'VerCheck
        With frmSplash
            .Show()
            .Refresh()
        End With
        ' Reads the flag from the VB program settings store, defaulting to False when the entry is
        ' absent.
        g_VerCheckFlag =
            CBool(GetSetting("IfcMaker_TALBEVEL", "Settings", "VerCheckFlag", "False"))
        Dim autoverup As Process
        autoverup = System.Diagnostics.Process.Start(
            System.Windows.Forms.Application.StartupPath & "\AutoVerUp.exe", g_VerCheckFlag)

        Dim autoverupRet As Integer

        ' Polls in 10 ms waits until the updater process has exited.
        Do
            If autoverup.HasExited Then

                'プロセス終了時の終了コードを取得する
                autoverupRet = autoverup.ExitCode
                autoverup.Close()
                autoverup.Dispose()

                ' Only exit code 3 ends this application; every other code, including 0 and 259,
                ' continues startup.
                Select Case autoverupRet
                    Case 0              '最新バージョン
                        Exit Do
                    Case 259
                        Exit Do

                    Case 3              '自動更新
                        End
                        Exit Do
                    Case Else
                        Exit Do
                End Select
            End If
            'プロセスが終了するまで待機する（ミリ秒指定も可）
            autoverup.WaitForExit(10)
        Loop

        frmSplash.Close()

    End Sub

    ''' <summary>
    ''' 起動中にアプリケーションが再度起動された場合の処理
    ''' </summary>
    Private Sub MyApplication_StartupNextInstance(sender As Object,
        e As ApplicationServices.StartupNextInstanceEventArgs) _
        Handles Me.StartupNextInstance
        ' Runs in the first instance when a second launch is detected.
        With New MessageBoxEX("ロードエラー",
                    "このアプリケーションは既に起動しています。",
                    MessageBoxExButtons.OKCancel) With {.TopMost = True}
            .ShowDialog()
            .Dispose()
        End With
    End Sub
End Class
End Namespace
