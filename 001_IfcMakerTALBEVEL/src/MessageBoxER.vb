''' <summary>
''' Error list box. It is shown modeless with Show(owner) and closed by the caller, so the list
''' sits in a read-only text box that scrolls. The icon is counted as in MessageBoxYNC: none=0,
''' info=1, warning=2, error=3.
''' </summary>
Public Class MessageBoxER
    Public message1, message2, message3 As String
    Public icon1 As Integer 'icon none=0 info=1 warning=2 error=3

    ''' <summary>
    ''' s1 becomes the window title, s2 the heading and s3 the error list.
    ''' </summary>
    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal ic As Integer)
        Me.InitializeComponent()
        Me.message1 = s1
        Me.message2 = s2
        Me.message3 = s3
        Me.icon1 = ic

        Me.Text = Me.message1
        Me.Label1.Text = Me.message2
        Me.TextBox1.Text = Me.message3
        Me.TextBox1.Select(0, 0)

        If Me.icon1 = 0 Then
            Me.PictureBox1.Visible = False
            Me.Label1.Left = Me.PictureBox1.Left
        Else
            Dim bmp1 As Bitmap = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
            Dim g1 As Graphics = Graphics.FromImage(bmp1)
            If Me.icon1 = 1 Then
                g1.DrawIcon(System.Drawing.SystemIcons.Information, 0, 0)
            ElseIf Me.icon1 = 2 Then
                g1.DrawIcon(System.Drawing.SystemIcons.Warning, 0, 0)
            Else
                g1.DrawIcon(System.Drawing.SystemIcons.Error, 0, 0)
            End If
            g1.Dispose()
            Me.PictureBox1.Image = bmp1
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
