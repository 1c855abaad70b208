' TEMPORARY compile skeleton for issue 6: replace with the real code and delete this file.
Partial Public Class CaissonM
    Public Sub Make_Nakadume_Noface(ParamArray a() As Object)
    End Sub
    Public Sub Make_KkfHtmHanti(ParamArray a() As Object)
    End Sub
End Class
