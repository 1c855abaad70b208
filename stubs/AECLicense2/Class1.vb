''' <summary>
''' STAND-IN for the licence library AECLicense2 and its licence server. It is not the real
''' library: it always refuses. login1 and LCheck give -1 (evaluation mode), logout gives -1,
''' lock, hms, ymd and Avoid give False, Get_Nic gives -1, and UnProtectedString, ProtectedString
''' and getMd5Hash give "" whatever they are given. No key, file, setting or date changes that, so
''' the program always runs in evaluation mode (評価版). The argument lists are taken from the
''' program's calls (MainForm.vb, basNetKey.vb, sppckmnu.vb, HpUserSetForm.vb).
''' </summary>
Public Class Class1

    Public Function login1(ByVal ProgramNum As Integer, ByVal PassName As String, ByVal SrialNo As String,
                           ByVal UserID As String, ByVal UserPass As String, ByVal UserName As String,
                           ByVal UserPcno As String, ByVal Mode As Integer) As Integer
        Return -1
    End Function

    ' The dates and mode flag are left as the caller holds them.
    Public Function ymd(ByVal ProgramNum As Integer, ByVal PassName As String, ByVal SrialNo As String,
                        ByVal UserID As String, ByVal UserPass As String, ByVal UserName As String,
                        ByRef LMDate As String, ByRef TDDate As String, ByRef ModeFlag As Integer) As Boolean
        Return False
    End Function

    Public Function lock(ByVal ProgramNum As Integer, ByVal PassName As String, ByVal SrialNo As String,
                         ByVal UserID As String, ByVal UserPass As String, ByVal UserName As String) As Boolean
        Return False
    End Function

    Public Function Avoid(ByVal ProgramNum As Integer, ByVal PassName As String, ByVal SrialNo As String,
                          ByVal UserID As String, ByVal UserPass As String, ByVal UserName As String) As Boolean
        Return False
    End Function

    Public Function logout(ByVal ProgramNum As Integer, ByVal PassName As String, ByVal SrialNo As String,
                           ByVal UserID As String, ByVal UserPass As String, ByVal UserName As String) As Integer
        Return -1
    End Function

    ' The count and code are left as the caller holds them.
    Public Function hms(ByVal ProgramNum As Integer, ByVal PassName As String, ByVal SrialNo As String,
                        ByVal UserID As String, ByVal UserPass As String, ByVal UserName As String,
                        ByRef Wc As Long, ByRef Spcode As String, ByRef ModeFlag As Integer) As Boolean
        Return False
    End Function

    Public Function LCheck(ByVal ProgramNum As Integer, ByVal PassName As String, ByVal SrialNo As String,
                           ByVal UserID As String, ByVal UserPass As String, ByVal UserName As String) As Integer
        Return -1
    End Function

    ' Never hands its input back, so a hand-written NetKey.DAT reads as an unusable key.
    Public Function UnProtectedString(ByVal str As String) As String
        Return ""
    End Function

    Public Function ProtectedString(ByVal str As String) As String
        Return ""
    End Function

    ' The NIC texts are left as the caller holds them.
    Public Function Get_Nic(ByRef nic0 As String, ByRef nic1 As String) As Integer
        Return -1
    End Function

    Public Function getMd5Hash(ByVal str As String) As String
        Return ""
    End Function

End Class
