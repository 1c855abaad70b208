''' <summary>
''' ブロック登録ダイアログ。種類と名称を選び、OK で新しいブロックを Root.bi の末尾に追加する
''' </summary>
Public Class BlockRegForm

    ''' <summary>
    ''' 0 = OK で登録した, 1 = 登録しない。 Closing with [X] or キャンセル leaves it at 1, so the caller
    ''' treats it as a cancel.
    ''' </summary>
    Public cFlag As Integer=1

    '登録先のデータ
    Private RootData As Root

    Public Sub New(ByVal r As Root)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        RootData=r
        ComboBoxType.SelectedIndex=0

    End Sub

    ''' <summary>
    ''' OK: 選択した種類のブロックを 1 つ末尾に追加する
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        ' The new block is seeded so that every page of its type opens: the caisson room and fill
        ' grids index Bs, Ls and SlT by nB and nL, and the backfill grids read SlT(0) of each layer.
        If ComboBoxType.SelectedIndex=0 Then
            Dim C As New Caisson
            C.Name=TextBoxName.Text
            C.CS.nB=1
            C.CS.nL=1
            C.CS.Bs.Add(0)
            C.CS.Ls.Add(0)
            ' Five fill layers, as many as the fill grid shows, each with one thickness per room
            ' in the normal direction (nB).
            For i As Integer=0 To 4
                C.N.NZ.Add(New NakaUraZai)
                For j As Integer=0 To C.CS.nB - 1
                    C.N.NZ(i).SlT.Add(0) '＊初期層
                Next
            Next
            RootData.bi.Add(C)
        ElseIf ComboBoxType.SelectedIndex=1 Then
            Dim LB As New LBlock
            LB.Name=TextBoxName.Text
            LBlockForm.MakeUra(LB)
            RootData.bi.Add(LB)
        ElseIf ComboBoxType.SelectedIndex=2 Then
            Dim SLB As New SLBlock
            SLB.Name=TextBoxName.Text
            SLBlockForm.MakeUra(SLB)
            RootData.bi.Add(SLB)
        Else
            Dim AB As New ArbBlock
            AB.Name=TextBoxName.Text
            RootData.bi.Add(AB)
        End If
        cFlag=0
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

End Class
