''' <summary>
''' Chk_Protect_Attest chooses a license check by NetMode, stores its result in SP_MODE, then calls
''' Sp_Pro_Menu_Check to apply it. SP_MODE -1 shows an evaluation-mode notice, copies -1 into
''' NetMode and disables saving, recent files, model output and Button1 on MainForm.
''' </summary>
Module sppckmnu

    Public Sub Sp_Pro_Menu_Check()
        Dim wblSp As Boolean
        ' Every SP_MODE except -1 counts as enabled, so any other value returned by a check turns
        ' the menus on.
        Select Case SP_MODE
            Case -1
                wblSp = False
            Case Else
                wblSp = True
        End Select

        If SP_MODE = -1 Then
            Dim msg = New MessageBoxEX("評価版", "本システムは、評価版モードで動作します。" & vbNewLine & "モードを変更するには、『ヘルプ』－『バージョン情報』－『ユーザー登録』で設定を行ってください。", 1)
            msg.ShowDialog() : msg.Dispose()
            NetMode = SP_MODE
        End If

        MainForm.FSaveMenuItem.Enabled = wblSp : MainForm.FSaveASMenuItem.Enabled = wblSp
        MainForm.FRecentMenuItem1.Enabled = wblSp : MainForm.FRecentMenuItem2.Enabled = wblSp
        MainForm.FRecentMenuItem3.Enabled = wblSp : MainForm.FRecentMenuItem4.Enabled = wblSp
        MainForm.FRecentMenuItem5.Enabled = wblSp
        MainForm.ModelOutputMenuItem.Enabled = wblSp
        MainForm.Button1.Enabled = wblSp

    End Sub


    Public Sub Chk_Protect_Attest()

        ''' Web認証
        Select Case NetMode
            Case 2
                ''Net版
                SP_MODE = g_WebLicense.LCheck(ProgramNum, gPassName, Srial_No, g_UserID, g_UserPass, g_UserName)

            Case 99
                SP_MODE = NetKey_LCheck()

        End Select

        ' Runs after either check so the menus follow the new SP_MODE; any other NetMode keeps
        ' SP_MODE unchanged.
        Sp_Pro_Menu_Check()

    End Sub
End Module
