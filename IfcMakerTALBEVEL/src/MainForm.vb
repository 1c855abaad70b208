' Runs the main window. On load it starts license activation, creates empty model data and reads
' colour settings. It then takes over the model view's panel and two of its menu items, and
' restores the recent-file list and view settings. Activation reads the key file to set NetMode
' and the decoded serial number; in mode 2 it logs in to the web license object and stores the
' result in SP_MODE. Closing is cancelled when DataUpdateCheck returns False. Once the form has
' closed, it saves the version-check flag and, if a network license was active, logs out or writes
' a local net key, using shared globals such as NetMode, SP_MODE and the g_User values.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public TALBEVELData As Root             'IFCMAKER.ORG
    Public ModelData As TalbevelBlock       '白紙
    Public ColorData As Color_Root
    Public BlockNo As Integer           '選択ブロックNO
    Public ModelViewFlag As Integer     '0=ブロック未設定 1=ブロック設定済
    Public MessageViewFlag As Integer
    Public SkipFlag As Integer           '「ファイルが存在しません」 0=表示する 1=表示しない
    Public EmptyNameFlag As Integer     'ブロック名が未設定を表示 0=表示する 1=表示しない
    Public SelectNodeName As String     '選択したノード名
    Public ErrorLayer As List(Of Boolean)           '0=正常 1=空白行有り
    Public errorMB As MessageBoxER
    '------------------------------------------------------------------------------------------
    Public partSplitFlag As Integer             '部材分割チェックボックスFLAG  0=分割しない 1=分割

    Public fileName As String
    '已下是新增变量

    Public appPath As String          '启动路径(绝对路径)


    Public dataPath As String           '数据路径

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Both changes come after InitializeComponent, because the controls exist only from then on:
    ''' the second tab page is removed and Button1 is given a fixed position.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        TabControl1.TabPages.Remove(TabControl1.TabPages(1))
        Button1.Location = New Point(210, 23)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        appPath = Application.StartupPath
        ' Making the startup folder the current directory means the relative names AECPRO.KEY and
        ' NetKey.DAT, used during activation and closing, resolve to the program folder.
        Environment.CurrentDirectory = appPath

        ' Activation runs before the data objects are created, so NetMode and SP_MODE already hold
        ' their values for every later step.
        StartActivation()

        TALBEVELData = New Root
        ModelData = New TalbevelBlock
        ' モデル色設定(プログラムフォルダの色設定ファイル)
        readColorXML(ColorData)

        Panel1.Controls.Add(ModelView.Panel1)
        ' Inserting at index 2 twice, item 1 first and then item 0, puts ModelView's two menu
        ' items at positions 2 and 3 in their original order.
        MenuStrip1.Items.Insert(2, ModelView.MenuStrip1.Items(1))
        MenuStrip1.Items.Insert(2, ModelView.MenuStrip1.Items(0))

        TreeView1.Nodes(0).Tag = "ALLVIEW"
        ModelViewFlag = 1

        DispBlockMenu()

        ' All five recent-file entries start hidden, and GetRecentFiles runs after this.
        FRecentMenuItem1.Visible = False
        FRecentMenuItem2.Visible = False
        FRecentMenuItem3.Visible = False
        FRecentMenuItem4.Visible = False
        FRecentMenuItem5.Visible = False

        GetRecentFiles()

        ModelView.GetMenuViewSetting()

        HpUpdateChkMenuItem.Checked = g_VerCheckFlag

        ' The freshly created TALBEVELData is written out at every start.
        writeXML(appPath & "\IFCMAKER.ORG", TALBEVELData)
    End Sub
    ''' <summary>
    ''' フォームを閉じようとする時に発生します
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' When DataUpdateCheck returns False the close is cancelled, but SaveMenuViewSetting still
        ' runs because it sits outside the If.
        If DataUpdateCheck() = False Then
            e.Cancel = True
        End If

        ModelView.SaveMenuViewSetting()

    End Sub
    ''' <summary>
    ''' フォームが閉じた時に発生します
    ''' </summary>
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Flg and Wc are filled by the hms call, and Flg is also passed to NetKey_Limit; when Flg
        ' is set and Wc is below 600, a net key is written with "0".
        Dim Flg As Boolean, Wc As Long
        Dim Spcode As String = ""
        'Recent File List
        GetRecentFiles()

        SaveSetting("IfcMaker_TALBEVEL", "Settings", "VerCheckFlag", CStr(g_VerCheckFlag))

        ' This runs only for network modes 2 or 99 and only while SP_MODE is positive, which
        ' StartActivation sets after a successful login.
        If (NetMode = 2 Or NetMode = 99) AndAlso SP_MODE > 0 Then

            If NetMode = 2 Then
                ' The result of logout replaces SP_MODE, and the Kill test below reads that value:
                ' NetKey.DAT is deleted only when lock fails and logout returned 1.
                SP_MODE = g_WebLicense.logout(CInt(ProgramNum), gPassName, Srial_No, g_UserID, g_UserPass, g_UserName)

                If g_WebLicense.lock(CInt(ProgramNum), gPassName, Srial_No, g_UserID, g_UserPass, g_UserName) Then
                    Flg = g_WebLicense.hms(CInt(ProgramNum), gPassName, Srial_No, g_UserID, g_UserPass, g_UserName, Wc, Spcode, g_ModeFlag)
                    If Flg And (Wc < 600) Then
                        NetKey_Create("0")
                    End If
                Else
                    If SP_MODE = 1 And Dir("NetKey.DAT", vbNormal) <> "" Then Kill("NetKey.DAT")
                End If
            Else
                NetKey_Create(NetKey_Limit(Flg))
            End If
        End If

        MyBase.Dispose()

    End Sub
    '----------------------------------------------------------------------------
    '   機能    ライセンス認証を開始する
    '----------------------------------------------------------------------------
    Private Sub StartActivation()
        g_WebLicense = New AECLicense2.Class1               '使用ライセンス種別

        GetNetMode()

        ' Mode 99 is folded into 2 and modes 0 and 1 into -1, so mode 2 is the only value that
        ' reaches the web login below.
        If NetMode = 99 Then NetMode = 2
        If NetMode = 0 Or NetMode = 1 Then NetMode = -1

        ' These registry values are read first because login1 and the later license calls take
        ' them as arguments.
        g_UserName = GetRegValue("Software\AEC Applications\AECLicense2", "NAME")
        g_UserID = GetRegValue("Software\AEC Applications\AECLicense2\IfcMaker_TALBEVEL", "UID")
        g_PDC = GetRegWORD("Software\AEC Applications\AECLicense2\IfcMaker_TALBEVEL", "PDC")
        g_UserPass = GetRegValue("Software\AEC Applications\AECLicense2\IfcMaker_TALBEVEL", "PKEY")
        g_UserPcno = GetRegValue("Software\AEC Applications\AECLicense2", "PCNO")

        Select Case NetMode

            Case 2
                ' A positive result means logged in; the dates are then fetched, and if lock
                ' succeeds, NetKey_Avoid decides whether Avoid is sent. A result of -99 falls back
                ' to NetKey_On.
                SP_MODE = g_WebLicense.login1(CInt(ProgramNum), gPassName, Srial_No, g_UserID, g_UserPass, g_UserName, g_UserPcno, 1)
                If SP_MODE > 0 Then
                    g_WebLicense.ymd(CInt(ProgramNum), gPassName, Srial_No, g_UserID, g_UserPass, g_UserName, LMDate, TDDate, g_ModeFlag)
                    If g_WebLicense.lock(CInt(ProgramNum), gPassName, Srial_No, g_UserID, g_UserPass, g_UserName) Then
                        g_Avoid = NetKey_Avoid()
                        If g_Avoid Then g_WebLicense.Avoid(CInt(ProgramNum), gPassName, Srial_No, g_UserID, g_UserPass, g_UserName)

                    End If
                End If
                If SP_MODE = -99 Then SP_MODE = NetKey_On()
            Case Else
                SP_MODE = -1

        End Select

        ' Expiry_Msg and Sp_Pro_Menu_Check run for every mode, once SP_MODE holds its final value.
        Expiry_Msg(Me)
        Sp_Pro_Menu_Check()

    End Sub
    '---------------------------------------------------------------------------
    '   機能    AECPRO.KEY よりライセンス情報を取得する
    '   書式    Call GetNetMode()
    '   戻り値  なし
    '---------------------------------------------------------------------------
    Private Sub GetNetMode()
        Dim KeyNo As String, UID As String
        Dim tmpStr As String, i As Integer
        Dim D(12) As String, d_val(12) As String

        ' The defaults are stand-alone mode and SP_MODE -1, because Select Case 1 takes the Case 1
        ' branch; both values stay as they are when AECPRO.KEY is absent.
        NetMode = -1                    'スタンドアロン
        'フロートライセンスの設定
        Select Case 1
            Case 0
                SP_MODE = 1
            Case 1
                SP_MODE = -1
        End Select

        If My.Computer.FileSystem.FileExists("AECPRO.KEY") Then
            With My.Computer.FileSystem.OpenTextFileReader("AECPRO.KEY", System.Text.Encoding.GetEncoding("shift_jis"))
                KeyNo = .ReadLine
                tmpStr = .ReadLine
                If tmpStr = vbNullString Then
                    UID = 0
                Else
                    UID = Val(tmpStr)
                End If
                tmpStr = .ReadLine                  'クライアントソフト
                .Close()
            End With

            ' The file is rewritten with only the key number and the numeric mode, so a third line
            ' does not survive.
            With My.Computer.FileSystem.OpenTextFileWriter("AECPRO.KEY", False, System.Text.Encoding.GetEncoding("shift_jis"))
                .WriteLine(KeyNo)
                .WriteLine(UID)
                .Close()
            End With

            ' Str adds a leading space to a non-negative number, which CInt ignores; for example,
            ' a line "2" gives UID "2", Str gives " 2" and NetMode becomes 2.
            NetMode = CInt(Str(UID))

            ' key table creation
            For i = 0 To 35
                ' key_tbl receives one character for each index from 0 to 35, taken from the
                ' 36-character string.
                key_tbl(i) = Mid("CIQ86J0Z5X29RUNBWLM1TO43YKHAGS7VDPFE", i + 1, 1)
            Next

            For i = 0 To 11: D(i) = "": Next i

            Srial_No = ""
            ' This takes the first 12 characters of the key number, one per slot.
            For i = 0 To 11
                D(i) = Mid(KeyNo, i + 1, 1)
            Next
            If KeyNo <> "" Then
                ' Digits map to table indexes 0-9 (character code minus 48) and capital letters to
                ' indexes 10-35 (code minus 55); for example, "B" (66) uses index 11. The mapped
                ' characters are joined in order to form Srial_No.
                For i = 0 To 11
                    If Asc(D(i)) >= 48 And Asc(D(i)) <= 57 Then
                        d_val(i) = key_tbl(Asc(D(i)) - 48)
                    End If
                    If Asc(D(i)) >= 65 And Asc(D(i)) <= 90 Then
                        d_val(i) = key_tbl(Asc(D(i)) - 55)
                    End If
                    If i = 0 Then
                        Srial_No = d_val(i)
                    Else
                        Srial_No = Srial_No & d_val(i)
                    End If
                Next i
            End If
        End If
    End Sub

End Class
