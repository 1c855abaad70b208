' Stand-in for the maker's updater AutoVerUp.exe, which can't be had. It checks nothing and
' always answers "latest version" with exit code 0, so the program's start goes on
' (MyApplication_Startup reads 0 as 最新バージョン). Its argument (the update-check flag) is not used.
' AutoVerUp.inf beside it is the updater's information file (Shift_JIS, seven lines: application
' name, a second line, development date, developer, description, server folder, change-log
' address), with placeholder values; ヘルプ > 更新履歴の確認 reads the address from its seventh line.
Module AutoVerUp
    Function Main() As Integer
        Return 0
    End Function
End Module
