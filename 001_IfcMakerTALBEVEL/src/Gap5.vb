' TEMPORARY compile skeleton for issue 5: replace with the real code and delete this file.
Public Class LBlockForm
    Inherits Form
    Friend Panel1, Panel2, Panel3 As New Panel
    Public Sub DataToControl_LBK(b As Object)
    End Sub
    Public Sub ControlToData_LBK(ByRef b As Object)
    End Sub
    Public Sub DataToControl_F(b As Object)
    End Sub
    Public Sub ControlToData_F(ByRef b As Object)
    End Sub
    Public Sub DataToControl_U(b As Object)
    End Sub
    Public Sub ControlToData_U(ByRef b As Object)
    End Sub
End Class
Public Class ArbBlockForm
    Inherits Form
    Friend Panel1 As New Panel
    Public Sub DataToControl_ABK(b As Object)
    End Sub
    Public Sub ControlToData_ABK(ByRef b As Object)
    End Sub
End Class
Public Class BlockRegForm
    Inherits Form
    Public cFlag As Integer = 1
    Public Sub New(r As Root)
    End Sub
End Class
Public Class BlockDelForm
    Inherits Form
    Public cFlag As Integer = 1
    Public DelList As New List(Of Integer)
    Public Sub New(r As Root)
    End Sub
End Class
