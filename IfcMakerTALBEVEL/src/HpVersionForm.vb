''' <summary>
''' Help > バージョン情報. Shows the product name and the system version read from SYSVER.DAT at
''' start, and opens the registration form that the 評価版 notice names.
''' </summary>
Public Class HpVersionForm

    Private Sub HpVersionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Image = SystemIcons.Information.ToBitmap()
        LblProduct.Text = My.Application.Info.ProductName
        LblVersion.Text = AllGlobalValue.SystemVer
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The registration form sets NetMode and SP_MODE and the menus itself.
    ''' </summary>
    Private Sub UserSet_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserSet_Button.Click
        HpUserSetForm.ShowDialog(Me)
        HpUserSetForm.Dispose()
    End Sub

End Class
