Imports System.Runtime.InteropServices
Imports CalneNex.myModule

Module mINI
    '读入ini
    Declare Auto Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileInt" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Function getiniint(ByVal AppName As String, ByVal KeyName As String) As Integer
        Dim i As Integer
        ' A missing key or file gives -1.
        i = GetPrivateProfileInt(AppName, KeyName, -1, ini)
        Return i
    End Function
    Function getinistring(ByVal AppName As String, ByVal KeyName As String) As String
        ' The buffer holds 255 characters including the terminating null, so longer values are cut
        ' to 254. The API returns the count of characters copied, which keeps Substring inside the
        ' buffer. A missing key gives "".
        Dim c As String = Space(255)
        Dim Length As Integer
        Length = GetPrivateProfileString(AppName, KeyName, "", c, 255, ini)
        c = c.Substring(0, Length)
        Return c
    End Function
    '写入ini
    Declare Auto Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, _
                                                                                                      ByVal lpKeyName As String, _
                                                                                                      ByVal lpString As String, _
                                                                                                      ByVal lpFileName As String) As Integer
    Function writeinistring(ByVal AppName As String, ByVal KeyName As String, ByVal s As String)
        Dim i As Integer
        ' WritePrivateProfileString returns nonzero on success and zero on failure.
        i = WritePrivateProfileString(AppName, KeyName, s, ini)
        Return i
    End Function
End Module
