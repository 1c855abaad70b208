''' <summary>
''' A license setup dialog that takes a serial number and chooses between web-authenticated use
''' (RdoMode3) and the other mode (RdoMode4). The serial is re-encoded character by character and
''' written to AECPRO.KEY, together with the network mode. In web mode the dialog logs out any
''' earlier session and logs in again through g_WebLicense. It stores the credentials in the
''' registry only when the login result is positive. The Load handler must run before OK, because it
''' fills the fields from shared globals and takes the NetModeB snapshot that OK uses to decide
''' whether to log out.
''' </summary>
Public Class HpUserSetForm

    ''' <summary>
    ''' Copy of NetMode taken when the form loads, so OK can tell whether a web session was already
    ''' open before the user made changes.
    ''' </summary>
    Dim NetModeB As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Int32
        Dim mn As Int32
        Dim UserPass As String
        Dim ptab(36) As String
        Dim ch10(12), ch36(12) As String

        '入力チェック

        If RdoMode3.Checked Then
            ' Name, ID and password are checked only for the web mode, because the other mode
            ' never sends them anywhere.
            If Len(TxtName.Text) = 0 Then
                MsgBox("利用者名を入力してください", 0 & 16, "入力エラー")
                Exit Sub
            End If
            If Len(TxtID.Text) = 0 Then
                MsgBox("ユーザーIDを入力してください", 0 & 16, "入力エラー")
                Exit Sub
            End If

            If Len(TxtPass.Text) = 0 Then
                MsgBox("パスワードを入力してください.", 0 & 16, "エラー")
                Exit Sub
            End If

        End If

        ' The choice comes only from the radio button: 2 means web authentication and every other
        ' case is stored as -1.
        If RdoMode3.Checked Then
            NetMode = 2
        Else
            NetMode = -1
        End If

        ' Uppercasing first lets lowercase input match the uppercase characters in key_tbl.
        TxtSrial.Text = StrConv(TxtSrial.Text, VbStrConv.Uppercase)

        'AECPRO.KEYの書き換え
        If funChkSrial(TxtSrial.Text) <> False Then

            'データの初期化
            For i = 0 To 35
                ' key_tbl is refilled on every click, so it is always ready before the translation
                ' loop below.
                key_tbl(i) = Mid("CIQ86J0Z5X29RUNBWLM1TO43YKHAGS7VDPFE", (i + 1), 1)
            Next i

            For i = 0 To 35
                ptab(i) = Mid("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", (i + 1), 1)
            Next i

            ' Each of the first 12 serial characters is replaced by the ptab character at the same
            ' index where it was found in key_tbl.
            For i = 0 To 11
                '一文字ずつキャラクター・キーコードに変換
                ch10(i) = Mid(TxtSrial.Text, i + 1, 1)
                ' A character that is missing from key_tbl, or a position past the end of a
                ' shorter serial, is written as a space.
                ch36(i) = " "
                For mn = 0 To 35
                    If ch10(i) = key_tbl(mn) Then
                        ch36(i) = ptab(mn)
                    End If
                Next mn

            Next i

            ' This first write saves the new serial and the requested mode before login is tried.
            Using writer As New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\AECPRO.KEY")
                For i = 0 To 11
                    writer.Write(ch36(i))
                Next i
                writer.Write(vbCrLf)
                writer.Write(NetMode)
                writer.Write(vbCrLf)
                writer.Close()
            End Using


            Dim SrialBack As String
            ' The old serial is kept because Srial_No is overwritten next, and logout must name
            ' the serial the earlier session used.
            SrialBack = Srial_No
            Srial_No = TxtSrial.Text

            If NetMode = 2 Then
                ' Logout happens only when the form opened in mode 2 and a positive SP_MODE shows
                ' an active session.
                If NetModeB <> 1 Then
                    If NetModeB = 2 Then
                        If SP_MODE > 0 Then
                            SP_MODE = g_WebLicense.logout(ProgramNum, gPassName, SrialBack, g_UserID, g_UserPass, g_UserName)
                        End If
                    End If
                End If
                g_UserName = TxtName.Text
                g_UserID = TxtID.Text
                ' Load fills the password box with g_PDC asterisks. If the box is unchanged, the
                ' stored hash is reused; otherwise the new text is hashed and its length saved.
                ' Typing exactly g_PDC asterisks therefore counts as unchanged.
                If TxtPass.Text <> StrDup(g_PDC, "*") Then
                    UserPass = TxtPass.Text
                    g_PDC = Len(UserPass)
                    g_UserPass = g_WebLicense.getMd5Hash(UserPass)  '2023/02
                End If
                ' ymd is called only after a positive login result.
                SP_MODE = g_WebLicense.login1(ProgramNum, gPassName, Srial_No, g_UserID, g_UserPass, g_UserName, g_UserPcno, 1)  '2023/02
                If SP_MODE > 0 Then
                    g_WebLicense.ymd(ProgramNum, gPassName, Srial_No, g_UserID, g_UserPass, g_UserName, LMDate, TDDate, g_ModeFlag)  '2023/02
                End If
                ' A result of -99 falls back to NetKey_On, whose return value replaces SP_MODE.
                If SP_MODE = -99 Then
                    SP_MODE = NetKey_On()

                End If


                ' Credentials are stored only after a successful result, so a failed login does
                ' not overwrite the saved values.
                If SP_MODE > 0 Then
                    SetRegValue("Software\AEC Applications\AECLicense2", "NAME", g_UserName)
                    SetRegValue("Software\AEC Applications\AECLicense2\IfcMaker_TALBEVEL", "UID", g_UserID)
                    SetRegWORD("Software\AEC Applications\AECLicense2\IfcMaker_TALBEVEL", "PDC", g_PDC)
                    SetRegValue("Software\AEC Applications\AECLicense2\IfcMaker_TALBEVEL", "PKEY", g_UserPass)
                End If
            Else
                If NetModeB <> 1 Then
                    If NetModeB = 2 Then
                        If SP_MODE > 0 Then
                            SP_MODE = g_WebLicense.logout(ProgramNum, gPassName, SrialBack, g_UserID, g_UserPass, g_UserName)
                        End If
                    End If
                End If
                ' Leaving web mode always sets SP_MODE negative, which makes the next block reset
                ' NetMode.
                SP_MODE = -1
            End If

            ' On any negative result the mode falls back to -1, and that value is what the second
            ' file write records.
            If SP_MODE < 0 Then
                NetMode = -1
                NetModeB = -1


            End If

            ' This second write saves the final NetMode, which may be -1 after a failed login even
            ' though the first write said 2.
            Using writer As New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\AECPRO.KEY")
                For i = 0 To 11
                    writer.Write(ch36(i))
                Next i
                writer.Write(vbCrLf)
                writer.Write(NetMode)
                writer.Write(vbCrLf)
                writer.Close()
            End Using

            ' The dialog closes with OK only when funChkSrial accepted the serial. Otherwise the
            ' click does nothing and the form stays open.
            Sp_Pro_Menu_Check()

            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub


    ''' <summary>
    ''' The fields are filled from globals: mode 2 checks RdoMode3, and any other value checks
    ''' RdoMode4.
    ''' </summary>
    Private Sub HpUserSetForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '変数で表示

        TxtSrial.Text = Srial_No

        RdoMode3.Checked = False
        RdoMode4.Checked = False

        Select Case NetMode
            Case 2
                RdoMode3.Checked = True
            Case Else
                RdoMode4.Checked = True
        End Select

        ' Called directly because setting Checked above does not raise CheckedChanged when the
        ' value is already the same.
        optMode_Click(NetMode)
        Me.TxtName.Text = g_UserName
        Me.TxtID.Text = g_UserID
        Me.TxtPass.Text = StrDup(g_PDC, "*")
        Me.TxtPcno.Text = g_UserPcno
        ' The snapshot is taken after the fields are filled, so OK compares against the mode the
        ' form opened with.
        NetModeB = NetMode

    End Sub

    ''' <summary>
    ''' Index 2 enables the credential fields; every other index, including 4, disables them.
    ''' </summary>
    Private Sub optMode_Click(ByVal Index As Integer)
        Select Case Index
            Case 2
                FraInfo.Enabled = True
                LblName.Enabled = True
                LblID.Enabled = True
                LblPass.Enabled = True
                LblPcno.Enabled = True

                Me.TxtName.Enabled = True
                Me.TxtID.Enabled = True
                Me.TxtPass.Enabled = True
            Case Else
                FraInfo.Enabled = False
                LblName.Enabled = False
                LblID.Enabled = False
                LblPass.Enabled = False
                LblPcno.Enabled = False
                Me.TxtName.Enabled = False
                Me.TxtID.Enabled = False
                Me.TxtPass.Enabled = False
        End Select


    End Sub

    Private Sub RdoMode3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoMode3.CheckedChanged
        If RdoMode3.Checked Then optMode_Click(2)
    End Sub
    Private Sub RdoMode4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoMode4.CheckedChanged
        If RdoMode4.Checked Then optMode_Click(4)
    End Sub

    ''' <summary>
    ''' The GotFocus handlers select the whole text, so typing replaces it, including the asterisk
    ''' placeholder in the password box.
    ''' </summary>
    Private Sub txtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.GotFocus
        With TxtName
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub
    Private Sub txtID_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtID.GotFocus
        With TxtID
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub
    Private Sub txtPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPass.GotFocus
        With TxtPass
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub
    Private Sub Avoid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Avoid.Click
        Dim i As Int32
        Dim mn As Int32
        Dim ptab(36) As String
        Dim ch10(12), ch36(12) As String


        Dim msg As New MessageBoxYNC("認証回避", "認証サーバーに障害があるとき、障害回復までの応急対策としてWeb認証を回避して利用できます。" & vbCrLf &
                                   "利用履歴は弊社に通知されますので本来の目的以外の利用はご遠慮下さい。", 1, 1)


        msg.ShowDialog()
        ' A result of 2 cancels the bypass before anything is read or written.
        If msg.result = 2 Then
            msg.Dispose()
            Exit Sub

        End If
        msg.Dispose()


        If funChkSrial(TxtSrial.Text) <> False Then
            ' The bypass needs NetKey.DAT beside the executable and a true netkeyOk from
            ' NetKey_Check; otherwise nothing changes.
            If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\NetKey.DAT") Then
                Dim netkeyOk As Boolean
                SP_MODE = NetKey_Check(netkeyOk)
                If netkeyOk = False Then
                    Exit Sub
                End If
            Else
                Dim msg2 = New MessageBoxEX("ステータス", "認証を回避する情報がありません。", 3)
                msg2.ShowDialog()
                msg2.Dispose()
                Exit Sub


            End If
            ' Unlike OK, this path resets only NetMode, not NetModeB, and writes the file once.
            If SP_MODE < 0 Then
                NetMode = -1 '2023/02

            End If


            'データの初期化
            For i = 0 To 35
                key_tbl(i) = Mid("CIQ86J0Z5X29RUNBWLM1TO43YKHAGS7VDPFE", (i + 1), 1)
            Next i

            For i = 0 To 35
                ptab(i) = Mid("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", (i + 1), 1)
            Next i

            For i = 0 To 11
                '一文字ずつキャラクター・キーコードに変換
                ch10(i) = Mid(TxtSrial.Text, i + 1, 1)
                ch36(i) = " "
                For mn = 0 To 35
                    If ch10(i) = key_tbl(mn) Then
                        ch36(i) = ptab(mn)
                    End If
                Next mn

            Next i


            ' The same encoding as in OK is used, so AECPRO.KEY has the same layout: 12
            ' characters, a line break, then NetMode.
            Using writer As New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\AECPRO.KEY")
                For i = 0 To 11
                    writer.Write(ch36(i))
                Next i
                writer.Write(vbCrLf)
                writer.Write(NetMode)
                writer.Write(vbCrLf)
                writer.Close()
            End Using
            Sp_Pro_Menu_Check()

            ' DialogResult is not set here, unlike in OK.
            Me.Close()

        End If

    End Sub

End Class
