''' <summary>
''' Keeps a fallback licence record in NetKey.DAT, a single shift_jis line passed through
''' g_WebLicense.ProtectedString when written and UnProtectedString when read. The decoded record
''' has six fields split by a full-width asterisk: program number, NIC string, limit time,
''' last-check time, an ON/OFF flag and LMDate. Both times are seconds counted from 1970/1/1 on the
''' local clock. NetKey_Create writes an OFF record and NetKey_On flips it to ON. NetKey_Check and
''' NetKey_LCheck validate the record, rewrite the last-check time on success and delete the file on
''' most failures.
''' </summary>
Module basNetKey
    Public g_Avoid As Boolean

    ''' <summary>
    ''' Keeps fields 0 to 3 and 5 and forces the flag field to ON; the file is left alone when
    ''' absent and deleted when it decodes to an empty string.
    ''' </summary>
    Public Function NetKey_On() As Integer
        Dim rVal As Integer = -1
        If My.Computer.FileSystem.FileExists("NetKey.DAT") Then
            Dim fp As System.IO.StreamReader
            fp = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
            Dim rStr As String
            rStr = fp.ReadLine
            fp.Close()
            rStr = g_WebLicense.UnProtectedString(rStr)
            If rStr = "" Then
                My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            Else
                Dim rc() As String
                rc = Split(rStr, "＊")
                rStr = rc(0) & "＊" & rc(1) & "＊" & rc(2) & "＊" & rc(3) & "＊ON＊" & rc(5)
                rStr = g_WebLicense.ProtectedString(rStr)
                Dim wp As System.IO.StreamWriter
                wp = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
                wp.WriteLine(rStr)
                wp.Close()
            End If
        End If
        Return rVal
    End Function


    ''' <summary>
    ''' Returns the limit field as text, sets rval True and loads LMDate from field 5; on an empty
    ''' decode it deletes the file, sets rval False and returns "0".
    ''' </summary>
    Public Function NetKey_Limit(ByRef rval As Boolean) As String
        Dim fp As System.IO.StreamReader
        fp = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        Dim rStr As String
        rStr = fp.ReadLine
        fp.Close()
        rStr = g_WebLicense.UnProtectedString(rStr)
        If rStr = "" Then
            My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            rval = False
            Return "0"
        Else
            Dim rc() As String
            rc = Split(rStr, "＊")
            LMDate = rc(5)
            rval = True
            Return rc(2)
        End If
    End Function

    ''' <summary>
    ''' Returns 1 only when three checks pass in order: the limit time has not passed, the
    ''' last-check time is not later than now, and no more than 99 days (8,553,600 seconds) have
    ''' gone by since the last check. Otherwise it deletes the file, shows the matching error and
    ''' returns -1.
    ''' </summary>
    Public Function NetKey_LCheck() As Integer
        Dim nval As Integer

        Dim MP As Long
        Dim tYMS As Long

        Dim fp As System.IO.StreamReader
        fp = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        Dim rStr As String
        rStr = fp.ReadLine
        fp.Close()
        rStr = g_WebLicense.UnProtectedString(rStr)
        If rStr = "" Then
            My.Computer.FileSystem.DeleteFile("NetKey.DAT")
            Return -1
        Else
            Dim rc() As String
            rc = Split(rStr, "＊")
            tYMS = CLng(rc(2))
            MP = CLng(rc(3))
            If DateDiff("s", "1970/1/1 0:0:0", Now()) > tYMS Then
                My.Computer.FileSystem.DeleteFile("NetKey.DAT")
                nval = -1
                MsgBox("利用期限を超過しました。計算処理を中止します。", 0 & 16, "認証エラー")
            ElseIf MP > DateDiff("s", "1970/1/1 0:0:0", Now()) Then
                My.Computer.FileSystem.DeleteFile("NetKey.DAT")
                nval = -1
                MsgBox("登録情報に異常があるか利用期限を超過しました。計算処理を中止します。", 0 & 16, "認証エラー")
            ElseIf DateDiff("s", "1970/1/1 0:0:0", Now()) - MP > (24 * 99 * 60 * 60) Then
                My.Computer.FileSystem.DeleteFile("NetKey.DAT")
                nval = -1
                MsgBox("認証回避の期限を超過しました。計算処理を中止します。", 0 & 16, "認証エラー")
            Else
                ' Only the last-check time is replaced by now, so the 99-day window restarts from
                ' each passing check; a check on day 98 allows another 99 days.
                rStr = rc(0) & "＊" & rc(1) & "＊" & rc(2) & "＊" & DateDiff("s", "1970/1/1 0:0:0", Now()) & "＊ON＊" & rc(5)
                rStr = g_WebLicense.ProtectedString(rStr)
                Dim wp As System.IO.StreamWriter
                wp = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
                wp.WriteLine(rStr)
                wp.Close()
                nval = 1
            End If
        End If
        Return nval
    End Function

    ''' <summary>
    ''' Writes a fresh OFF record with the second NIC string from Get_Nic, the given limit text, the
    ''' current time as last check and the current LMDate.
    ''' </summary>
    Public Function NetKey_Create(ByVal LMT As String) As Integer
        Dim rStr As String

        Dim nic0 As String, nic1 As String
        nic0 = ""
        nic1 = ""
        g_WebLicense.Get_Nic(nic0, nic1)

        rStr = CStr(ProgramNum) & "＊" & nic1 & "＊" & LMT & "＊" & DateDiff("s", "1970/1/1 0:0:0", Now()) & "＊OFF＊" & LMDate
        rStr = g_WebLicense.ProtectedString(rStr)

        Dim fp As System.IO.StreamWriter
        fp = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
        fp.WriteLine(rStr)
        fp.Close()
    End Function

    ''' <summary>
    ''' Returns SP_MODE unchanged when the record decodes empty or its flag is OFF; otherwise it
    ''' returns 1 on success, with the record refreshed and NetMode set to 99, or -1 on failure.
    ''' </summary>
    Public Function NetKey_Check(ByRef Avoid As Boolean) As Integer
        Dim fp As System.IO.StreamReader
        fp = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        Dim rStr As String
        rStr = fp.ReadLine
        fp.Close()
        rStr = g_WebLicense.UnProtectedString(rStr)
        If rStr = "" Then
            Return SP_MODE
        Else
            Dim rc() As String
            Dim tYMS As Long
            Dim MP As Long
            Dim nic1 As String
            rc = Split(rStr, "＊")
            Dim NUM As Integer
            Dim NET As Integer
            NUM = CInt(rc(0))
            nic1 = rc(1)
            tYMS = CLng(rc(2))
            MP = CLng(rc(3))
            LMDate = rc(5)

            ' A flag other than ON or OFF leaves Avoid as the caller passed it.
            If rc(4) = "ON" Then Avoid = True
            If rc(4) = "OFF" Then Avoid = False

            If Avoid = False Then
                MsgBox("通信回線は正常です。認証回避の処理は停止しました。", 0 & 48, "ステータス")
                Return SP_MODE
            End If

            ' A zero limit gets a one-hour grace from now, capped at LMDate 23:59:59; with LMDate
            ' today and now at 23:30:00, the limit becomes 23:59:59 rather than 00:30:00 the next
            ' day.
            If tYMS = 0 Then
                tYMS = DateDiff("s", "1970/1/1 0:0:0", Now()) + (60 * 60)
                If tYMS > DateDiff("s", "1970/1/1 0:0:0", LMDate & " 23:59:59") Then
                    tYMS = DateDiff("s", "1970/1/1 0:0:0", LMDate & " 23:59:59")
                End If
            End If

            SP_MODE = 1

            ' NetKeyの試用期限を超えているか？
            If DateDiff("s", "1970/1/1 0:0:0", Now()) - MP > (24 * 99 * 60 * 60) Then SP_MODE = -2

            ' プログラムの固有番号が違うか？
            If NUM <> ProgramNum Then SP_MODE = -2

            ' NetKey及びNetKey拡張が通信不能か？
            Dim lStr As String = ""
            Dim i As Integer
            Dim tmp As Integer

            ' The NIC test passes if any colon-separated piece of the current list occurs inside
            ' the stored NIC string; -3 marks no match together with a negative Get_Nic result.
            tmp = g_WebLicense.Get_Nic("", lStr)
            Dim Hkn() As String
            Hkn = Split(lStr, ":")
            NET = 0
            For i = 0 To UBound(Hkn)
                If InStr(1, nic1, Hkn(i)) <> 0 Then
                    NET = 1
                    Exit For
                End If
            Next
            If NET = 0 Then SP_MODE = -2
            If NET = 0 And tmp < 0 Then SP_MODE = -3

            ' NetKeyの期限を超えているか？
            If MP > DateDiff("s", "1970/1/1 0:0:0", Now()) Then SP_MODE = -2

            ' NetKey拡張の期限を超えているか？
            If tYMS < DateDiff("s", "1970/1/1 0:0:0", Now()) Then SP_MODE = -2

            ' The checks after the NIC test only set -2, so -3 survives only when both time checks
            ' pass. The computed limit is written back, so the one-hour grace is fixed on the
            ' first pass and not renewed.
            If SP_MODE = 1 Then
                lStr = CStr(ProgramNum) & "＊" & nic1 & "＊" & CStr(tYMS) & "＊" & DateDiff("s", "1970/1/1 0:0:0", Now()) & "＊ON＊" & rc(5)
                lStr = g_WebLicense.ProtectedString(lStr)
                Dim wp As System.IO.StreamWriter
                wp = My.Computer.FileSystem.OpenTextFileWriter("NetKey.DAT", False, System.Text.Encoding.GetEncoding("shift_jis"))
                wp.WriteLine(lStr)
                wp.Close()
                NetMode = 99
                MsgBox("認証サーバーに障害があるとして認証を回避しました。", 0 & 48, "認証回避")
            ElseIf SP_MODE = -3 Then
                SP_MODE = -1
                MsgBox("ネットワークが有効ではありません。回避処理を中止します。", 0 & 16, "認証エラー")
            Else
                Kill("NetKey.DAT")
                SP_MODE = -1
                MsgBox("登録情報に異常があるか利用期限を超過しました。回避処理を中止します。", 0 & 16, "認証エラー")
            End If
            Return SP_MODE
        End If
    End Function

    ''' <summary>
    ''' True only when NetKey.DAT exists, decodes to a non-empty line and has a non-zero limit
    ''' field.
    ''' </summary>
    Public Function NetKey_Avoid() As Boolean
        Dim fp As System.IO.StreamReader
        If My.Computer.FileSystem.FileExists("NetKey.DAT") = False Then
            Return False
        End If

        fp = My.Computer.FileSystem.OpenTextFileReader("NetKey.DAT", System.Text.Encoding.GetEncoding("shift_jis"))
        Dim rStr As String
        rStr = fp.ReadLine
        fp.Close()
        rStr = g_WebLicense.UnProtectedString(rStr)
        If rStr = "" Then
            Return False
        Else
            Dim rc() As String
            rc = Split(rStr, "＊")
            If CLng(rc(2)) = 0 Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

End Module
