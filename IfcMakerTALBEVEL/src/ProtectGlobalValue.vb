''' <summary>
''' ライセンス関連のグローバル変数
''' </summary>
Public Module ProtectGlobalValue
    Public NetMode As Integer               '-1=評価版(スタンドアロン) 2=Web認証 99=認証回避
    Public SP_MODE As Integer               '-1=評価版 1以上=ライセンスあり
    Public g_WebLicense As AECLicense2.Class1
    ' The maker's program number and pass name are not in the code. These neutral placeholders
    ' are handed to the licence calls, and ProgramNum is also written into and compared in
    ' NetKey.DAT (basNetKey.vb).
    Public ProgramNum As Integer = 0
    Public gPassName As String = ""
    Public Srial_No As String               'シリアル番号
    Public g_UserID As String
    Public g_UserPass As String
    Public g_UserName As String
    Public g_UserPcno As String
    Public g_PDC As Integer                 'パスワード文字数
    Public key_tbl(35) As String
    Public g_VerCheckFlag As Boolean        '起動時に最新バージョンをチェック
End Module
