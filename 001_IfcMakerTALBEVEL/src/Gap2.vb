' TEMPORARY compile skeleton for issue 2: replace with the real code and delete this file.
Public Class frmSplash
    Inherits Form
End Class
