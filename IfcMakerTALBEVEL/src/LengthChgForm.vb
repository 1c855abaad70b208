''' <summary>
''' Lets the user tick blocks and set one new length for all of them. The list shows the names of
''' Ddata.bi in order. Button1 saves the typed length and the ticked indices as a ChangeList, writes
''' that length into the L field of each matching block, sets cFlag to 0 and closes the form.
''' Button2 only sets cFlag to 1 and closes. Button4 ticks every item and Button5 clears every item.
''' </summary>
Public Class LengthChgForm
    Public Ddata As Root
    Public cFlag As Integer
    Public cList As New List(Of LengthChgForm.ChangeList)

    Public Sub New(_Ddata As Root)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' The box starts at 0.000, so clicking Button1 without typing gives each ticked block a
        ' length of 0.
        As_TextBox1.Text = Format(0, "0.000")

        Ddata = _Ddata
        cList.Clear()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub LengthChgForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Items are added in bi order, so an item's list index is also its index in Ddata.bi, and
        ' Button1 relies on that.
        For i = 0 To Ddata.bi.Count - 1
            CheckedListBox1.Items.Add(Ddata.bi(i).Name)
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        cList.Add(New ChangeList)
        ' CDbl throws if the text is not a number, and this happens before any block is changed.
        cList(cList.Count - 1).length = CDbl(As_TextBox1.Text)
        For i = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(i) = True Then cList(cList.Count - 1).bNo.Add(i)
        Next
        ' Entries are applied in list order, so a later entry overwrites an earlier length for the
        ' same block. Blocks of any other type are skipped.
        For i = 0 To cList.Count - 1
            For k = 0 To cList(i).bNo.Count - 1
                If TypeOf (Ddata.bi(cList(i).bNo(k))) Is Caisson Then
                    DirectCast(Ddata.bi(cList(i).bNo(k)), Caisson).CK.L = cList(i).length
                ElseIf TypeOf (Ddata.bi(cList(i).bNo(k))) Is LBlock Then
                    DirectCast(Ddata.bi(cList(i).bNo(k)), LBlock).LBK.L = cList(i).length
                ElseIf TypeOf (Ddata.bi(cList(i).bNo(k))) Is SLBlock Then
                    DirectCast(Ddata.bi(cList(i).bNo(k)), SLBlock).SLBK.L = cList(i).length
                ElseIf TypeOf (Ddata.bi(cList(i).bNo(k))) Is ArbBlock Then
                    DirectCast(Ddata.bi(cList(i).bNo(k)), ArbBlock).ABK.L = cList(i).length
                End If
            Next
        Next
        cFlag = 0
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        cFlag = 1
        Me.Close()
    End Sub


    ''' <summary>
    ''' Setting NewValue to Unchecked keeps Caisson blocks, and LBlocks with nF = 2, from being
    ''' ticked, even by Button4.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        If TypeOf (Ddata.bi(e.Index)) Is Caisson Then
            e.NewValue = CheckState.Unchecked
        ElseIf TypeOf (Ddata.bi(e.Index)) Is LBlock Then
            If DirectCast(Ddata.bi(e.Index), LBlock).LBK.nF = 2 Then
                e.NewValue = CheckState.Unchecked
            End If

        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
    End Sub

    Public Class ChangeList
        ''' <summary>
        ''' These are indices into Ddata.bi.
        ''' </summary>
        Public bNo As New List(Of Integer) '選択したブロックの番号
        Public length As Double
        Public Sub New()
            bNo.Clear()
            length = 0.0
        End Sub
    End Class

End Class
