''' <summary>
''' ブロック削除ダイアログ。チェックしたブロックを OK で Root.bi から削除する
''' </summary>
Public Class BlockDelForm

    ''' <summary>
    ''' 0 = OK で削除した, 1 = 削除しない。 Closing with [X] or キャンセル leaves it at 1.
    ''' </summary>
    Public cFlag As Integer=1
    ''' <summary>
    ''' Indices of the deleted blocks as they were before the deletion, in ascending order. The
    ''' caller uses them to move its selected block number.
    ''' </summary>
    Public DelList As New List(Of Integer)

    '削除対象のデータ
    Private RootData As Root

    Public Sub New(ByVal r As Root)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        RootData=r
        ' Item i of the list is block bi(i).
        For i As Integer=0 To RootData.bi.Count - 1
            CheckedListBox1.Items.Add(RootData.bi(i).Name)
        Next

    End Sub

    ''' <summary>
    ''' OK: チェックしたブロックを削除する
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        DelList.Clear()
        For i As Integer=0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(i) Then
                DelList.Add(i)
            End If
        Next
        ' Removed from the end so that the indices still to be removed do not shift.
        For i As Integer=DelList.Count - 1 To 0 Step -1
            RootData.bi.RemoveAt(DelList(i))
        Next
        cFlag=0
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

End Class
