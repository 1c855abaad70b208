''' <summary>
''' 起動画面。製品名とバージョンを表示する。
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label_Product.Text = My.Application.Info.ProductName
        ' The assembly version has four parts, so this reads like Version 1.0.0.0.
        Label_Version.Text = "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
