Public Class TalbevelBlock
    ''' <summary>
    ''' Accepts any TalbevelBlockInfo subclass and starts empty.
    ''' </summary>
    Public Item As New List(Of TalbevelBlockInfo)

    Public Sub New()
        Item.Clear()
    End Sub

End Class
