' TEMPORARY compile skeleton for issue 8: replace with the real code and delete this file.
Partial Public Module FileIO
    Public Sub Write3DModelCSV(p As AsPltParts)
    End Sub
End Module
