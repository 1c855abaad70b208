''' <summary>
''' Describes one layer: number, name, block number, 0-255 RGB with 0-1 alpha, and Dispflag, which
''' PickParts and PickPoint check to skip hidden layers. Both constructors leave a layer visible.
''' </summary>
Public Class CLayer
    Public No As Integer = 0
    Public Name As String = ""
    Public BlockNo As Integer = 0
    Public cR As Integer = 192 '0~255
    Public cG As Integer = 192 '0~255
    Public cB As Integer = 192 '0~255
    Public cA As Double = 1.0# '0~1
    Public Dispflag As Boolean = True
    Public Sub New()
        Return
    End Sub
    Public Sub New(ByVal newNo As Integer, ByVal newNm As String, ByVal newBNo As Integer, ByVal newcR As Integer, ByVal newcG As Integer, ByVal newcB As Integer, ByVal newcA As Double)
        No = newNo
        Name = newNm
        BlockNo = newBNo
        cR = newcR
        cG = newcG
        cB = newcB
        cA = newcA
        Dispflag = True
    End Sub
End Class
