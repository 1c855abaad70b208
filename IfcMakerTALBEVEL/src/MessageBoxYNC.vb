''' <summary>
''' Builds a yes/no/cancel form whose layout is computed in code. The constructor sets the title and
''' message, hard-wraps a message too wide for MaximumSize, sizes the client area around the label,
''' the optional icon and the buttons, then hides or relabels buttons for the mode. Each button
''' stores its code in result and closes the form, so callers read result afterward. The enum-based
''' constructor chains into the integer one with mode 0.
''' </summary>
Public Class MessageBoxYNC
    Public message1, message2 As String
    Public result As Integer = 2
    Public mode As Integer   'yesnocancel=0 yescancel=1 yesno=2
    Public icon1 As Integer 'icon none=0 info=1 warning=2 error=3 question=4
    ''' <summary>
    ''' spaceX pads each side of the content and spaceYU pads the top. The layout below also adds
    ''' spaceYU toward the bottom.
    ''' </summary>
    Public spaceX As Integer = 35
    Public spaceYU As Integer = 25
    Public spaceYB As Integer = 55
    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal m As Integer, ByVal ic As Integer)
        ' This call must come first, because Label1, the buttons and PictureBox1 are read and
        ' moved below.
        Me.InitializeComponent()
        Me.message1 = s1
        Me.message2 = s2
        Me.mode = m
        Me.icon1 = ic

        Me.Text = Me.message1
        Me.Label1.Text = Me.message2

        ' Label1.Width is read right after its text is set, so this measures the full message.
        ' Wrapping starts once that width plus both side margins reaches MaximumSize.Width.
        If Me.Label1.Width + Me.spaceX * 2 >= Me.MaximumSize.Width Then
            Dim tempW As Integer = 0
            Dim tempMes As String = ""
            ' Measures each character alone in Label1 and adds its width without margins. When the
            ' total reaches MaximumSize.Width minus 2*spaceX, a CRLF follows that character and
            ' the count restarts at its width. With a 400 limit and 12-pixel characters, 28
            ' characters total 336 ≥ 330, so the break follows the 28th.
            For i As Integer = 0 To Me.message2.Length - 1
                Me.Label1.Text = Me.message2.Chars(i)
                tempMes += Me.message2.Chars(i)
                tempW += Me.Label1.Width - Me.Label1.Margin.Left - Me.Label1.Margin.Right

                If tempW >= Me.MaximumSize.Width - Me.spaceX * 2 Then
                    tempMes += vbCrLf
                    tempW = Me.Label1.Width - Me.Label1.Margin.Left - Me.Label1.Margin.Right
                End If
                ' A line feed already in the text restarts the count, so existing line breaks are
                ' kept.
                If Me.message2.Chars(i) = vbLf Then
                    tempW = 0
                End If
            Next i
            Me.Label1.Text = tempMes
        End If

        If Me.icon1 = 0 Then
            Me.ClientSize = New Size(Me.Label1.Width + Me.spaceX * 2, Me.Label1.Height + Me.Button1.Height + Me.spaceYU * 2 + 10)

            ' The expression reduces to CW/2 - LW/2, which centers the label horizontally.
            Me.Label1.Location = New Point(Me.ClientSize.Width - Me.Label1.Width / 2 - Me.ClientSize.Width / 2, Me.spaceYU)
            ' Button2 is centered, with Button1 one Button1 width plus 12 to its left and Button3
            ' one Button3 width plus 12 to its right. With a 300-pixel client width and 80-pixel
            ' buttons, they sit at 18, 110 and 202.
            Me.Button1.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 - Me.Button1.Width - 12, Me.Label1.Height + Me.spaceYU + 15)
            Me.Button2.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2, Me.Label1.Height + Me.spaceYU + 15)
            Me.Button3.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 + Me.Button3.Width + 12, Me.Label1.Height + Me.spaceYU + 15)

            If Me.mode = 1 Then
                ' With Button2 hidden, the remaining pair straddles the center. Using the same
                ' numbers, Button1 moves to 58 and Button3 to 162, leaving a 24-pixel gap centered
                ' on 150.
                Me.Button1.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 - Me.Button1.Width / 2 - 12, Me.Label1.Height + Me.spaceYU + 15)
                Me.Button3.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 + Me.Button3.Width / 2 + 12, Me.Label1.Height + Me.spaceYU + 15)
                Me.Button2.Visible = False
            ElseIf Me.mode = 2 Then
                Me.Button1.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 - Me.Button1.Width / 2 - 12, Me.Label1.Height + Me.spaceYU + 15)
                Me.Button3.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 + Me.Button3.Width / 2 + 12, Me.Label1.Height + Me.spaceYU + 15)
                Me.Button2.Visible = False
                ' Only the caption changes here: clicking this button still sets result 2, the
                ' value ufcYNC calls CANCEL.
                Me.Button3.Text = "いいえ"
            End If
        Else
            ' Places the icon at the left margin, vertically centered on the label's midline.
            Me.PictureBox1.Location = New Point(Me.spaceX, Me.spaceYU + Me.Label1.Height / 2 - Me.PictureBox1.Height / 2)
            Dim labG As Integer = 0
            ' labG is the bottom of the taller of the label and the icon. For a label 20 high and
            ' an icon 32 high, the icon sits at 19, so labG is 51.
            If Me.Label1.Height >= Me.PictureBox1.Height Then
                labG = Me.Label1.Height + Me.spaceYU
            Else
                labG = Me.PictureBox1.Location.Y + Me.PictureBox1.Height
            End If
            Me.ClientSize = New Size(Me.Label1.Width + Me.spaceX * 2 + Me.PictureBox1.Width + 10, labG + Me.Button1.Height + Me.spaceYU + 10)

            Me.Label1.Location = New Point(Me.ClientSize.Width - Me.Label1.Width / 2 - Me.ClientSize.Width / 2 + Me.PictureBox1.Width, Me.spaceYU)
            Me.Button1.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 - Me.Button1.Width - 12, labG + 15)
            Me.Button2.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2, labG + 15)
            Me.Button3.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 + Me.Button3.Width + 12, labG + 15)


            If Me.mode = 1 Then
                Me.Button1.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 - Me.Button1.Width / 2 - 12, labG + 15)
                Me.Button3.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 + Me.Button3.Width / 2 + 12, labG + 15)
                Me.Button2.Visible = False
            ElseIf Me.mode = 2 Then
                Me.Button1.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 - Me.Button1.Width / 2 - 12, labG + 15)
                Me.Button3.Location = New Point(Me.ClientSize.Width - Me.Button2.Width / 2 - Me.ClientSize.Width / 2 + Me.Button3.Width / 2 + 12, labG + 15)
                Me.Button2.Visible = False
                Me.Button3.Text = "いいえ"
            End If


            ' The icon is painted at 0,0 onto a bitmap the size of PictureBox1. PictureBox1 keeps
            ' the bitmap after the Graphics object is disposed.
            Dim bmp1 As Bitmap = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
            Dim g1 As Graphics = Graphics.FromImage(bmp1)
            If icon1 = 1 Then
                g1.DrawIcon(System.Drawing.SystemIcons.Information, 0, 0)
            ElseIf icon1 = 2 Then
                g1.DrawIcon(System.Drawing.SystemIcons.Warning, 0, 0)
            ElseIf icon1 = 4 Then
                g1.DrawIcon(System.Drawing.SystemIcons.Question, 0, 0)
            Else
                ' Any icon value other than 1, 2 or 4 draws the error icon.
                g1.DrawIcon(System.Drawing.SystemIcons.Error, 0, 0)
            End If

            'リソースの解放
            g1.Dispose()
            '表示
            Me.PictureBox1.Image = bmp1
        End If

    End Sub

    ''' <summary>
    ''' Three buttons (はい, いいえ, キャンセル) with the icon ic; the button df has the focus.
    ''' </summary>
    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal ic As MessageBoxImageYNC, ByVal df As MessageBoxDefaultYNC)
        Me.New(s1, s2, 0, CInt(ic))
        ' Any other df value leaves the form's default focus as it is.
        If df = MessageBoxDefaultYNC.YES Then Me.ActiveControl = Me.Button1
    End Sub

    Private Sub MessageBoxYNC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' result is 2 until a button is clicked, the same value Button3 sets.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.result = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Button2 is hidden in modes 1 and 2, so result 1 cannot come from those modes.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.result = 1
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.result = 2
        Me.Close()
    End Sub
End Class

''' <summary>
''' Icon for MessageBoxYNC, counted as its Integer icon (question=4).
''' </summary>
Public Enum MessageBoxImageYNC
    Question = 4
End Enum

Public Enum MessageBoxDefaultYNC
    YES = 0
End Enum

''' <summary>
''' The value MessageBoxYNC's buttons set in result.
''' </summary>
Public Enum ufcYNC
    YES = 0
    NO = 1
    CANCEL = 2
End Enum
