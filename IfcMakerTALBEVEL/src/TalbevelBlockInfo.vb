Imports OpenTK

''' <summary>
''' Base for block shapes; each subclass builds its own model in Make3DModel.
''' </summary>
Public MustInherit Class TalbevelBlockInfo
    Public Tp As Integer = 0        '形状番号    0:なし
    Public Name As String = ""        '図形名称

    Public GmTp As Integer = 0      '0:型 1:サイズ入力 ※ 3:接合円錐
    Public BNo As Integer = 0        'Key: BlockNo

    ''' <summary>
    ''' Unit dimensions default to 18, 10 and 20 unless a subclass or caller changes them.
    ''' </summary>
    Public Wt1 As Double = 18       '単位寸法 1
    Public Wt2 As Double = 10       '単位寸法 2
    Public Wt3 As Double = 20       '単位寸法 3

    Public PlaceP As Vector3d = New Vector3d(0, 0, 0)
    Public BlkNoP As Vector3d = New Vector3d(0, 0, 0) '図番座標

    ''' <summary>
    ''' The colour fields have no initializer, so they start at 0.
    ''' </summary>
    Public clR As Integer '色情報
    Public clG As Integer
    Public clB As Integer

    Public clA As Double

    Public MustOverride Sub Make3DModel(ByVal Plt As AsPltParts, ByVal psFlag As Integer)
End Class
