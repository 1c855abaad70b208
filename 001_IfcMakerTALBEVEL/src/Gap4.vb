' TEMPORARY compile skeleton for issue 4: replace with the real code and delete this file.
Partial Public Module FileIO
    Public Sub writeXML(path As String, r As Root)
    End Sub
    Public Function readXML(path As String, ByRef r As Root) As Boolean
        Return False
    End Function
    Public Function readTALBEVEL(path As String, ByRef r As Root) As Boolean
        Return False
    End Function
    Public Function chk_data(a As String, b As String) As Boolean
        Return False
    End Function
    Public Sub writeColorXML(c As Color_Root)
    End Sub
    Public Sub writeVolume(p As AsPltParts, path As String)
    End Sub
End Module
