''' <summary>
''' Builds its 3D model from two CaissonM parts, Y then N, passing both the same arguments.
''' </summary>
Public Class SlitCaissonM
    Inherits TalbevelBlockInfo

    ''' <summary>
    ''' Both parts are created with the block, so they exist before Make3DModel runs.
    ''' </summary>
    Public Y As CaissonM = New CaissonM
    Public N As CaissonM = New CaissonM
    Public Overrides Sub Make3DModel(ByVal Plt As AsPltParts, ByVal psFlag As Integer)

        Call Y.Make3DModel(Plt, psFlag)
        Call N.Make3DModel(Plt, psFlag)

    End Sub
End Class
