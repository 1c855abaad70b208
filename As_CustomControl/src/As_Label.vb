''' <summary>
''' Plain Label subclass that adds nothing beyond the base Label.
''' </summary>
Public Class As_Label
    Inherits Label

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' 基本クラスの OnPaint メソッドを呼び出します。
        MyBase.OnPaint(e)

    End Sub
End Class
