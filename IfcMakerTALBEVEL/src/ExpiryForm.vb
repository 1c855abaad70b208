''' <summary>
''' Shows a modal information dialog with a day count, a formatted date, the product name and a
''' checkbox. The ShowDialog overload stores the caller's values in fields before showing the form,
''' and the Load handler reads them, so the labels are filled only when callers use that overload.
''' </summary>
Public Class ExpiryForm
    Dim oDays As Integer
    Dim oEMsw As String
    Dim oDate As String

    Overloads Function ShowDialog(ByVal Owner As IWin32Window, ByVal wDate As String, ByVal wDays As Integer, ByVal wEMsw As String) As DialogResult
        oDays = wDays
        oEMsw = wEMsw
        oDate = wDate
        Return MyBase.ShowDialog(Owner)
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ExpiryForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Image = SystemIcons.Information.ToBitmap()
        ' The count gets the 日 suffix, so 30 shows as 30日.
        LblDays.Text = oDays & "日"
        ' DateValue parses oDate with the current culture, so an unparseable string throws during
        ' Load.
        LblLMdate.Text = Format(DateValue(oDate), "yyyy年MM月dd日")
        LblProduct.Text = My.Application.Info.ProductName
        ' Only the exact string "1" checks the box; any other value, including Nothing, leaves it
        ' unchecked.
        Select Case oEMsw
            Case "1"
                ChkView.CheckState = CheckState.Checked
            Case Else
                ChkView.CheckState = CheckState.Unchecked
        End Select
    End Sub


End Class
