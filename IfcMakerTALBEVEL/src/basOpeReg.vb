' Reads and writes named values under HKEY_CURRENT_USER and turns any exception into a plain
' result instead of passing it to the caller: False from the setters, an empty string or 0 from
' the getters.
Imports Microsoft.Win32

Module basOpeReg

    ''' <summary>
    ''' CreateSubKey opens the key or creates the whole missing path, so a write does not need the
    ''' key to exist already.
    ''' </summary>
    Public Function SetRegValue(ByVal strSubKey As String, ByVal strName As String, ByVal strValue As String)
        '書き込み用にレジストリサブキーを開く
        Try
            Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(strSubKey)

            '文字列の値として書き込む
            regkey.SetValue(strName, strValue)

            regkey.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function SetRegWORD(ByVal strSubKey As String, ByVal strName As String, ByVal srcData As Integer)
        '書き込み用にレジストリサブキーを開く
        Try
            Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(strSubKey)

            'DWORDの値として書き込む
            regkey.SetValue(strName, srcData, RegistryValueKind.DWord)

            regkey.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetRegValue(ByVal strSubKey As String, ByVal strName As String) As String
        Try
            '読み込み用にレジストリサブキーを開く
            Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(strSubKey)

            ' A missing subkey makes OpenSubKey return Nothing, and the call on it throws; the
            ' Catch then yields an empty string.
            GetRegValue = regkey.GetValue(strName)

            regkey.Close()

            Return GetRegValue
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetRegWORD(ByVal strSubKey As String, ByVal strName As String) As Integer
        Try
            '読み込み用にレジストリサブキーを開く
            Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(strSubKey)

            ' A missing name gives Nothing, which converts to 0; a non-numeric value throws and is
            ' also returned as 0.
            GetRegWORD = regkey.GetValue(strName)

            regkey.Close()

            Return GetRegWORD
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Module
