''' <summary>
''' Declares MessageForm with no members or behavior of its own.
''' </summary>
Public Class MessageForm

End Class
