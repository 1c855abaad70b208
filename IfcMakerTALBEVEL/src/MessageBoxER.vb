''' <summary>
''' Error list box. It is shown modeless with Show(owner) and closed by the caller, so the list
''' sits in a read-only text box that scrolls. Every caller passes icon 0 (none), so no icon is
''' drawn.
''' </summary>
Public Class MessageBoxER
    Public message1, message2, message3 As String

    ''' <summary>
    ''' s1 becomes the window title, s2 the heading and s3 the error list.
    ''' </summary>
    Public Sub New(ByVal s1 As String, ByVal s2 As String, ByVal s3 As String, ByVal ic As Integer)
        Me.InitializeComponent()
        Me.message1 = s1
        Me.message2 = s2
        Me.message3 = s3

        Me.Text = Me.message1
        Me.Label1.Text = Me.message2
        Me.TextBox1.Text = Me.message3
        Me.TextBox1.Select(0, 0)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
