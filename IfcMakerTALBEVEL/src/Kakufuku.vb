''' <summary>
''' Stores T values, S, Z and H as plain fields and derives the flag sw from them. T has five slots,
''' but only indexes 0 to 3 are ever set, so T(4) stays 0.
''' </summary>
Public Class Kakufuku
    Public T(4) As Double
    Public S As Double = 0.0
    Public Z As Double = 0.0
    Public H As Double = 0.0
    Public sw As Integer = 0

    Public Sub New()
        T(0) = 0
        T(1) = 0
        T(2) = 0
        T(3) = 0
        S = 0
        Z = 0
        H = 0
    End Sub

    Public Sub New(ByVal newTa As Double, ByVal newTb As Double, ByVal newTc As Double, ByVal newTd As Double,
                   ByVal newS As Double, ByVal newZ As Double, ByVal newH As Double)
        T(0) = newTa
        T(1) = newTb
        T(2) = newTc
        T(3) = newTd
        S = newS
        Z = newZ
        H = newH
        ' sw becomes 1 only if H and at least one T exceed 0.0001. For example, T=(0,0,2,0) with
        ' H=5 gives 1, while the same T with H=0 gives 0.
        If (newTa > 0.0001 Or newTb > 0.0001 Or newTc > 0.0001 Or newTd > 0.0001) And (newH > 0.0001) Then
            sw = 1
        Else
            sw = 0
        End If
    End Sub

End Class
