' Decides whether to warn that the end date in LMDate is near, and stores the state of the
' warning's checkbox in exdmsg.txt beside the executable. Expiry_Msg drives the flow: ymsChkFlag
' gates it, Expiry_Get reads the stored choice, ExpiryForm shows the warning, and Expiry_Set or
' Expiry_Kill save or clear the choice.
Imports System.IO
Imports System.Text

Module basYMSChk
    Public Const ExpiryF = "exdmsg.txt"
    Public LCDate As String
    Public LMDate As String
    Public TDDate As String
    Public Const LRDays As Integer = 30
    Public g_ModeFlag As Integer
    ''' <summary>
    ''' NetMode 0 needs a valid LMDate and an "R" as the tenth serial character; NetMode 2 needs
    ''' g_ModeFlag = 1; any other mode returns False.
    ''' </summary>
    Public Function ymsChkFlag() As Boolean
        '-----<単体版>-----
        Dim wFlag As Boolean = False
        Select Case NetMode
            Case 0
                '-----Web承認があり、更新済みならば、更新日設定あり-----
                If IsDate(LMDate) And Mid(Srial_No, 10, 1) = "R" Then wFlag = True

            Case 2
                If g_ModeFlag = 1 Then wFlag = True
        End Select
        Return wFlag
    End Function
    Public Function Expiry_Set(ByVal wSw As String) As Boolean
        Expiry_Set = True
        Try
            Dim fp As StreamWriter
            ' テキストファイルを書き込みで開きます
            fp = My.Computer.FileSystem.OpenTextFileWriter( _
              Application.StartupPath & "\" & ExpiryF, _
              False, _
               System.Text.Encoding.GetEncoding("Shift-JIS"))
            fp.Write(wSw)
            fp.Close()
        Catch ex As Exception
            Expiry_Set = False
            Dim msg As String = "例外が発生しました。" & vbCrLf & ex.Message
            MessageBox.Show(msg, "エラー(" & "Expiry_Set" & ")", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Returns "0" when the file is absent, the stored "0" or "1", or "E" for any other content or
    ''' a read error.
    ''' </summary>
    Public Function Expiry_Get() As String
        If Dir(Application.StartupPath & "\" & ExpiryF) <> "" Then
            Expiry_Get = ""

            Try
                Dim fp As StreamReader
                '　開くファイル名を指定して開く
                fp = My.Computer.FileSystem.OpenTextFileReader( _
                              Application.StartupPath & "\" & ExpiryF, _
                              System.Text.Encoding.GetEncoding("Shift-JIS"))
                Dim rStr As String = fp.ReadLine
                fp.Close()
                If rStr = "0" Or rStr = "1" Then
                    Expiry_Get = rStr
                Else
                    Expiry_Get = "E"
                End If

            Catch ex As Exception
                Expiry_Get = "E"
            End Try
        Else
            Expiry_Get = "0"
        End If
    End Function

    ''' <summary>
    ''' Returns False when the file is absent, since the result is not set on that path.
    ''' </summary>
    Public Function Expiry_Kill() As Boolean
        If Dir(Application.StartupPath & "\" & ExpiryF) <> "" Then
            Try
                Kill(Application.StartupPath & "\" & ExpiryF)
                Expiry_Kill = True
            Catch ex As Exception
                Expiry_Kill = False
            End Try
        End If
    End Function

    Public Sub Expiry_Msg(ByVal wOwner As Form)
        If ymsChkFlag() AndAlso TDDate <> "" Then
            Dim wR As Integer
            ' Counts days left including today: with LMDate ten days ahead, wR is 11, which is
            ' below LRDays (30), so the dialog shows; a past LMDate gives a negative wR and
            ' nothing happens.
            wR = DateDiff(DateInterval.Day, Today(), DateValue(LMDate)) + 1
            If wR >= 0 Then
                If wR < LRDays Then
                    Dim wStr As String
                    wStr = Expiry_Get()
                    If wStr <> "1" Then
                        ' A corrupt file is removed first; a failed save also removes the file, so
                        ' the next read gives "0".
                        If wStr = "E" Then Expiry_Kill()
                        ExpiryForm.ShowDialog(wOwner, LMDate, wR, "0")
                        Select Case ExpiryForm.ChkView.CheckState
                            Case CheckState.Checked
                                wStr = "1"
                            Case Else
                                wStr = "0"
                        End Select
                        If Not Expiry_Set(wStr) Then Expiry_Kill()
                    End If
                Else
                    ' Outside the 30-day window the stored choice is dropped, so the dialog can
                    ' appear again once the window is reached.
                    Expiry_Kill()
                End If
            End If
        End If
    End Sub
End Module
