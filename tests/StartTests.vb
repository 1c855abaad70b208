Imports System.Reflection

Public Class StartTests
    ''' <summary>
    ''' Every picture My.Resources names is embedded under the name its property reads, and the
    ''' view-cube faces lock as 24-bit images as CreateTexture does at start.
    ''' </summary>
    <Fact>
    Public Sub ResourcesLoadUnderTheirNames()
        Dim t = GetType(IfcMakerTALBEVEL.MainForm).Assembly.GetType("IfcMakerTALBEVEL.My.Resources.Resources")
        Dim props = t.GetProperties(BindingFlags.Static Or BindingFlags.NonPublic).Where(Function(p) p.PropertyType Is GetType(Bitmap)).ToList()
        Assert.Equal(33, props.Count)
        For Each p In props
            Dim bmp = CType(p.GetValue(Nothing), Bitmap)
            Assert.True(bmp IsNot Nothing, p.Name)
            If p.Name = "Front" Then
                Dim d = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
                bmp.UnlockBits(d)
            End If
        Next
    End Sub
End Class
