''' <summary>
''' A TreeView that rewrites the Win32 left-button double-click message (&amp;H203) as a left-button
''' down (&amp;H201) before the base control handles it.
''' </summary>
Public Class As_TreeView
    Inherits TreeView

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' 基本クラスの OnPaint メソッドを呼び出します。
        MyBase.OnPaint(e)

    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H203 Then
            m.Msg = &H201
        End If
        MyBase.WndProc(m)
    End Sub
End Class
