''' <summary>
''' Holds six public fields, an integer VHsw and five doubles, all zero by default. The second
''' constructor copies each argument into its matching field with no checks or conversion.
''' </summary>
Public Class Kaikoubu
    Public VHsw As Integer = 0
    Public Dist As Double = 0.0
    Public Height As Double = 0.0
    Public Width As Double = 0.0
    Public Pitch As Double = 0.0
    Public Notch As Double = 0.0

    Public Sub New()

    End Sub


    Public Sub New(ByVal newVH As Integer, ByVal newDist As Double, ByVal newHeight As Double,
                   ByVal newWidth As Double, ByVal newPitch As Double, ByVal newNotch As Double)
        Dist = newDist
        Height = newHeight
        Width = newWidth
        Pitch = newPitch
        Notch = newNotch
        VHsw = newVH
    End Sub

End Class
