' Stand-in for the maker's updater AutoVerUp.exe, which can't be had. It checks nothing and
' always answers "latest version" with exit code 0, so the program's start goes on
' (MyApplication_Startup reads 0 as 最新バージョン). Its argument (the update-check flag) is not used.
Module AutoVerUp
    Function Main() As Integer
        Return 0
    End Function
End Module
