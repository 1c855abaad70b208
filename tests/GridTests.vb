''' <summary>
''' The input grid (AEC_GRID) as a block page draws it.
''' </summary>
Public Class GridTests

    ' The caisson grids have an 11.25 pt font in 20 px rows. Mono drops a text line that does not
    ' fit its cell whole, so without AEC_GRID's own text drawing the width cell stays blank.
    <Fact>
    Public Sub CaissonChamberWidthCellDrawsItsText()
        Dim c As New Caisson
        c.CS.nB = 2 : c.CS.Bs.AddRange({2.5, 3.1})
        c.CS.nL = 1 : c.CS.Ls.Add(4.0)
        Using f As New CaissonForm, bmp As New Bitmap(300, 300)
            f.DataToControl_CS(c)
            Dim g As As_CustomControl.AEC_GRID = f.AeC_GRIDS_Bs
            Assert.Equal("3.100", g.Item(0, 1).Value)
            g.DrawToBitmap(bmp, New Rectangle(0, 0, 300, 300))
            Dim r As Rectangle = g.GetCellDisplayRectangle(0, 1, False)
            Dim dark As Integer = 0
            For x As Integer = r.Left + 2 To r.Right - 3
                For y As Integer = r.Top + 2 To r.Bottom - 3
                    Dim p As Color = bmp.GetPixel(x, y)
                    If CInt(p.R) + p.G + p.B < 300 Then dark += 1
                Next
            Next
            Assert.True(dark > 10, "dark pixels in the cell: " & dark)
        End Using
    End Sub

End Class
