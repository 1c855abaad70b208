Public Class StartTests
    <Fact>
    Public Sub HoukouKeepsStoredValues()
        Assert.Equal(2, CInt(Houkou.yz_x))
    End Sub
End Class
