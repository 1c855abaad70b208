''' <summary>
''' OK (or OK and キャンセル) message box. The icon is counted as in MessageBoxYNC: none=0, info=1,
''' warning=2, error=3.
''' </summary>
Public Class MessageBoxEX
    Public message1, message2 As String
    Public icon1 As Integer 'icon none=0 info=1 warning=2 error=3
    Public buttons As MessageBoxExButtons
    Public spaceX As Integer = 35
    Public spaceYU As Integer = 25

    ''' <summary>
    ''' s1 becomes the window title and s2 the body text, with an OK button and the icon ic.
    ''' </summary>
    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal ic As Integer)
        Me.New(s1, s2, ic, MessageBoxExButtons.OK)
    End Sub

    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal ic As MessageBoxImageEX)
        Me.New(s1, s2, CInt(ic), MessageBoxExButtons.OK)
    End Sub

    ''' <summary>
    ''' Without an icon, with the buttons bt.
    ''' </summary>
    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal bt As MessageBoxExButtons)
        Me.New(s1, s2, 0, bt)
    End Sub

    Private Sub New(ByVal s1 As String, ByVal s2 As String, ByVal ic As Integer, ByVal bt As MessageBoxExButtons)
        Me.InitializeComponent()
        Me.message1 = s1
        Me.message2 = s2
        Me.icon1 = ic
        Me.buttons = bt

        Me.Text = Me.message1
        ' Long lines wrap: the label is sized to the text measured within the widest line the form
        ' allows.
        Me.Label1.Text = Me.message2
        Me.Label1.AutoSize = False
        Me.Label1.Size = TextRenderer.MeasureText(Me.message2, Me.Label1.Font, New Size(Me.MaximumSize.Width - Me.spaceX * 2 - Me.PictureBox1.Width - 10, 0), TextFormatFlags.WordBreak)

        Dim labX As Integer = Me.spaceX
        Dim labG As Integer = Me.Label1.Height + Me.spaceYU
        If Me.icon1 = 0 Then
            Me.PictureBox1.Visible = False
        Else
            Me.PictureBox1.Location = New Point(Me.spaceX, Me.spaceYU)
            labX = Me.spaceX + Me.PictureBox1.Width + 10
            If labG < Me.PictureBox1.Bottom Then labG = Me.PictureBox1.Bottom

            Dim bmp1 As Bitmap = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
            Dim g1 As Graphics = Graphics.FromImage(bmp1)
            If Me.icon1 = 1 Then
                g1.DrawIcon(System.Drawing.SystemIcons.Information, 0, 0)
            Else
                g1.DrawIcon(System.Drawing.SystemIcons.Error, 0, 0)
            End If
            g1.Dispose()
            Me.PictureBox1.Image = bmp1
        End If
        Me.Label1.Location = New Point(labX, Me.spaceYU)

        Dim w As Integer = labX + Me.Label1.Width + Me.spaceX
        Dim bw As Integer = Me.Button1.Width
        If Me.buttons = MessageBoxExButtons.OKCancel Then bw = Me.Button1.Width + 12 + Me.Button2.Width
        If w < bw + Me.spaceX * 2 Then w = bw + Me.spaceX * 2
        Me.ClientSize = New Size(w, labG + 15 + Me.Button1.Height + Me.spaceYU)

        ' The buttons are centred under the text.
        Me.Button1.Location = New Point((w - bw) \ 2, labG + 15)
        If Me.buttons = MessageBoxExButtons.OKCancel Then
            Me.Button2.Location = New Point(Me.Button1.Right + 12, labG + 15)
            Me.CancelButton = Me.Button2
        Else
            Me.Button2.Visible = False
            Me.CancelButton = Me.Button1
        End If
        Me.AcceptButton = Me.Button1
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class

''' <summary>
''' Icon for MessageBoxEX, counted as its Integer icon (error=3).
''' </summary>
Public Enum MessageBoxImageEX
    Err = 3
End Enum

Public Enum MessageBoxExButtons
    OK
    OKCancel
End Enum
