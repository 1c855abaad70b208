''' <summary>
''' Holds nine input doubles. The full constructor either copies all of them or, when the inputs are
''' degenerate, leaves every field at zero.
''' </summary>
Public Class KakufukuInp
    Public Sf As Double = 0.0
    Public Sb As Double = 0.0
    Public Sl As Double = 0.0
    Public Sr As Double = 0.0
    Public Kl As Double = 0.0
    Public Kb As Double = 0.0
    Public S As Double = 0.0
    Public H As Double = 0.0
    Public Z As Double = 0.0

    Public Sub New()
    End Sub

    Public Sub New(ByVal newSf As Double, ByVal newSb As Double, ByVal newSl As Double,
                ByVal newSr As Double, ByVal newKl As Double, ByVal newKb As Double,
                ByVal newS As Double, ByVal newZ As Double, ByVal newH As Double)
        ' Zeroing happens when S is under 0.0001, or when Sf, Sb, Sl, Sr, Kl and Kb are all under
        ' it. H is not written in that case and keeps its initial 0. For example, S=0 with Sf=10
        ' still yields all zeros.
        If (newSf < 0.0001 And newSb < 0.0001 And newSl < 0.0001 And newSr < 0.0001 And newKl < 0.0001 And newKb < 0.0001) Or newS < 0.0001 Then
            Sf = 0
            Sb = 0
            Sl = 0
            Sr = 0
            Kl = 0
            Kb = 0
            S = 0
            Z = 0
        Else
            Sf = newSf
            Sb = newSb
            Sl = newSl
            Sr = newSr
            Kl = newKl
            Kb = newKb
            S = newS
            Z = newZ
            H = newH
        End If
    End Sub
End Class
