''' <summary>
''' Base for model elements: layer number, 0-255 colour with float copies (192 / 255 = 0.7529412),
''' alpha, triangle and line lists, volume and centroid. Subclasses fill the lists in MakeFace and
''' fill vol and g in CalVolume.
''' </summary>
Public MustInherit Class ElementInfo
    Public Type As Integer '0:CSwept3d34,...
    Public LayerNo As Integer
    Public cR As Integer = 192 '0~255
    Public cG As Integer = 192 '0~255
    Public cB As Integer = 192 '0~255
    Public cRf As Single = 0.7529412
    Public cGf As Single = 0.7529412
    Public cBf As Single = 0.7529412
    Public cA As Double = 1.0# '0~1
    Public face_p As New List(Of OpenTK.Vector3d)
    Public face_v As New List(Of OpenTK.Vector3d)
    Public face_l As New List(Of OpenTK.Vector3d)
    Public MustOverride Sub MakeFace()
    Public vol As Double
    Public g As OpenTK.Vector3d
    Public MustOverride Sub CalVolume()
    Public Sub New()
        face_p.Clear()
        face_v.Clear()
        face_l.Clear()
        vol = 0
        g = New OpenTK.Vector3d
    End Sub
End Class
