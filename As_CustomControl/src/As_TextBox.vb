''' <summary>
''' A TextBox that selects all its text on the first mouse press after it is reset, and rewrites its
''' content as a number when focus goes. Keta sets how many digits follow the decimal point. The
''' LostFocus and Leave handlers each parse Text with Val, reformat it and clear Select_Mode, so the
''' next mouse press selects all again.
''' </summary>
Public Class As_TextBox
    Inherits TextBox


    'プロパティ 1
    Private _Keta As Integer
    ''' <summary>
    ''' Only values 0 through 10 reformat the text; any other value leaves Text unchanged when focus
    ''' goes.
    ''' </summary>
    Public Property Keta() As Integer
        Get
            Return _Keta
        End Get
        Set(ByVal Value As Integer)
            _Keta = Value
        End Set
    End Property

    ''' <summary>
    ''' True once a mouse press has selected all the text; while true, further presses place the
    ''' caret normally until focus leaves.
    ''' </summary>
    Private Select_Mode As Boolean

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' 基本クラスの OnPaint メソッドを呼び出します。
        MyBase.OnPaint(e)

    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Select_Mode = False
        Me.Font = New Font("ＭＳ ゴシック", 11.25)
    End Sub

    Private Sub As_TextBox_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If Select_Mode Then
        Else
            SelectAll()
            Select_Mode = True
        End If

    End Sub

    Private Sub As_TextBox_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Dim Value2 As Double

        ' Val reads only the leading numeric part, so "12abc" gives 12, and empty or non-numeric
        ' text gives 0.
        Value2 = Val(Text)
        ' For example, Keta 2 with Text "3.14159" becomes "3.14", and Keta 0 with "7.6" becomes
        ' "8".
        Select Case Keta
            Case 10
                Text = Format(Value2, "0.0000000000")
            Case 9
                Text = Format(Value2, "0.000000000")
            Case 8
                Text = Format(Value2, "0.00000000")
            Case 7
                Text = Format(Value2, "0.0000000")
            Case 6
                Text = Format(Value2, "0.000000")
            Case 5
                Text = Format(Value2, "0.00000")
            Case 4
                Text = Format(Value2, "0.0000")
            Case 3
                Text = Format(Value2, "0.000")
            Case 2
                Text = Format(Value2, "0.00")
            Case 1
                Text = Format(Value2, "0.0")
            Case 0
                Text = Format(Value2, "0")
        End Select
        Select_Mode = False
    End Sub

    Private Sub As_TextBox_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        Dim Value2 As Double

        ' This repeats the LostFocus formatting, so both handlers may run; a second pass leaves an
        ' already formatted value unchanged.
        Value2 = Val(Text)
        Select Case Keta
            Case 10
                Text = Format(Value2, "0.0000000000")
            Case 9
                Text = Format(Value2, "0.000000000")
            Case 8
                Text = Format(Value2, "0.00000000")
            Case 7
                Text = Format(Value2, "0.0000000")
            Case 6
                Text = Format(Value2, "0.000000")
            Case 5
                Text = Format(Value2, "0.00000")
            Case 4
                Text = Format(Value2, "0.0000")
            Case 3
                Text = Format(Value2, "0.000")
            Case 2
                Text = Format(Value2, "0.00")
            Case 1
                Text = Format(Value2, "0.0")
            Case 0
                Text = Format(Value2, "0")
        End Select
        Select_Mode = False
    End Sub

    Private Sub As_TextBox_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick

    End Sub

    Private Sub As_TextBox_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter

    End Sub
End Class
