''' <summary>
''' Shared application name constants, the recent-files key, and a settable version string.
''' </summary>
Module AllGlobalValue

    Public SystemVer As String
    Public Const ThisApp As String = "IfcMaker_TALBEVEL"
    Public Const ThisAppWeb As String = "IfcMaker_TALBEVEL"
    Public Const ThisKey As String = "Recent Files"

End Module
