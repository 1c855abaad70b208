' TEMPORARY compile skeleton for issue 7: replace with the real code and delete this file.
Partial Public Class ModelView
    Sub SetProjectionTransform(s As Integer)
    End Sub
    Sub OpenTK_UpdateCameraPosition()
    End Sub
    Sub cameraPos_init()
    End Sub
    Sub PltParts_Picking(e As MouseEventArgs)
    End Sub
    Sub LayerTreeView_ChangeSize()
    End Sub
    Sub CameraPos_Change(d As Integer)
    End Sub
    Sub SetVboData()
    End Sub
    Sub SetModelViewTransform()
    End Sub
    Sub LayerTreeView_Set()
    End Sub
    Sub LayerCheckedListBox_Set()
    End Sub
    Sub DataCheck()
    End Sub
End Class
Partial Public Class AsPltParts
    Public Enum MsState
        None = -1
        RotatingEye = 0
        PaningEye = 1
        DirectPick = 10
        PickVolume = 11
        PickPntElevation = 12
        PickMeasureLength = 13
        PickPntMeasureLength = 14
        PickLayer = 15
    End Enum
End Class
