''' <summary>
''' Pairs a block number with a name, set together by the second constructor.
''' </summary>
Public Class CBlock
    Public No As Integer = 0
    Public Name As String = ""
    Public Sub New()
        Return
    End Sub
    Public Sub New(ByVal newNo As Integer, ByVal newNm As String)
        No = newNo
        Name = newNm
    End Sub
End Class
