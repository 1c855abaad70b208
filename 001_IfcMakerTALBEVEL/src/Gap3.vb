' TEMPORARY compile skeleton for issue 3: replace with the real code and delete this file.
Public Module ProtectGlobalValue
    Public NetMode As Integer
    Public SP_MODE As Integer
    Public g_WebLicense As AECLicense2.Class1
    Public ProgramNum As Integer
    Public gPassName As String
    Public Srial_No As String
    Public g_UserID As String
    Public g_UserPass As String
    Public g_UserName As String
    Public g_UserPcno As String
    Public g_PDC As Integer
    Public key_tbl(35) As String
    Public g_VerCheckFlag As Boolean
End Module
Namespace AECLicense2
    Public Class Class1
        Public Function login1(ParamArray a() As Object) As Integer
            Return -1
        End Function
        Public Function ymd(ParamArray a() As Object) As Object
            Return Nothing
        End Function
        Public Function lock(ParamArray a() As Object) As Boolean
            Return False
        End Function
        Public Function Avoid(ParamArray a() As Object) As Object
            Return Nothing
        End Function
        Public Function logout(ParamArray a() As Object) As Object
            Return Nothing
        End Function
        Public Function hms(ParamArray a() As Object) As Boolean
            Return False
        End Function
        Public Function LCheck(ParamArray a() As Object) As Integer
            Return -1
        End Function
        Public Function UnProtectedString(ParamArray a() As Object) As String
            Return ""
        End Function
        Public Function ProtectedString(ParamArray a() As Object) As String
            Return ""
        End Function
        Public Function Get_Nic(ParamArray a() As Object) As Integer
            Return -1
        End Function
        Public Function getMd5Hash(ParamArray a() As Object) As String
            Return ""
        End Function
    End Class
End Namespace
Public Enum MessageBoxImageEX
    Err
End Enum
Public Enum MessageBoxExButtons
    OK
    OKCancel
End Enum
Public Class MessageBoxEX
    Inherits Form
    Public Sub New(a As String, b As String, c As Object)
    End Sub
End Class
Public Class MessageBoxER
    Inherits Form
    Public Sub New(a As String, b As String, c As String, d As Integer)
    End Sub
End Class
Public Enum MessageBoxImageYNC
    Question
End Enum
Public Enum MessageBoxDefaultYNC
    YES
End Enum
Public Enum ufcYNC
    YES = 0
    NO = 1
    CANCEL = 2
End Enum
Public Class HpVersionForm
    Inherits Form
End Class
Public Class Expiry
    Inherits ExpiryForm
End Class
