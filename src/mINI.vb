''' <summary>
''' Reads and writes settings in the INI file named by ini through the Win32 private-profile
''' functions. Lookups that find nothing give -1 for integers and an empty string for text.
''' </summary>
Module mINI
    '读入ini
    Declare Auto Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileInt" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Function getiniint(ByVal AppName As String, ByVal KeyName As String) As Integer
        ' -1 is returned when the key or section is missing or the file is absent.
        Return GetPrivateProfileInt(AppName, KeyName, -1, ini)
    End Function
    Function getinistring(ByVal AppName As String, ByVal KeyName As String) As String
        ' The API copies at most 254 characters plus a terminating null into the 255-space buffer
        ' and returns the count copied, so Substring keeps only the value.
        Dim c As String = Space(255)
        Dim Length As Integer = GetPrivateProfileString(AppName, KeyName, "", c, 255, ini)
        Return c.Substring(0, Length)
    End Function
    '写入ini
    Declare Auto Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, _
                                                                                                      ByVal lpKeyName As String, _
                                                                                                      ByVal lpString As String, _
                                                                                                      ByVal lpFileName As String) As Integer
    Function writeinistring(ByVal AppName As String, ByVal KeyName As String, ByVal s As String)
        Return WritePrivateProfileString(AppName, KeyName, s, ini)
    End Function
End Module
