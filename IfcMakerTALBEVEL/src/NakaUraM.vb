''' <summary>
''' Holds a named record: a list of doubles, three double settings, two integer type codes and an
''' RGB color with a separate double A; the parameterless constructor keeps the field defaults,
''' while the full constructor copies the list and assigns every other field.
''' </summary>
Public Class NakaUraM
    Public SlT As New List(Of Double)
    Public Name As String = ""
    Public Ng1 As Double = 18
    Public Ng2 As Double = 10
    Public Ng3 As Double = 20
    Public GmTp As Integer = 2 '0:TpRdn;1:TpQds2;2:TpQds3
    Public SnkTp As Integer = 0 '0:TpNon;1:TpRct;2:TpSgm
    Public R As Integer = 0
    Public G As Integer = 0
    Public B As Integer = 0
    Public A As Double = 1.0

    Public Sub New()
    End Sub

    Public Sub New(ByVal newSlT As List(Of Double),
                    ByVal newNm As String,
                    ByVal newG1 As Double,
                    ByVal newG2 As Double,
                    ByVal newG3 As Double,
                    ByVal newGTp As Integer,
                    ByVal newSTp As Integer,
                    ByVal newR As Integer,
                    ByVal newG As Integer,
                    ByVal newB As Integer,
                    ByVal newA As Double)
        ' Elements are copied into this object's own list, so later changes to the caller's list
        ' do not reach SlT; a Nothing list throws here.
        For i = 0 To newSlT.Count - 1 Step 1
            Me.SlT.Add(newSlT(i))
        Next
        Me.Name = newNm
        Me.Ng1 = newG1
        Me.Ng2 = newG2
        Me.Ng3 = newG3
        Me.GmTp = newGTp
        Me.SnkTp = newSTp
        Me.R = newR
        Me.G = newG
        Me.B = newB
        Me.A = newA
    End Sub

End Class
