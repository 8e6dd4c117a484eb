Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Stand-in for the VB run-time's StrConv, compiled into the program so that its calls bind here.
''' Under Mono, Strings.StrConv throws PlatformNotSupportedException for SimplifiedChinese and
''' TraditionalChinese; those conversions then go through OpenCC (Debian's libopencc1.1).
''' </summary>
Module mStrConv
    <DllImport("libopencc.so.1.1")> Private Function opencc_open(ByVal config As String) As IntPtr
    End Function
    <DllImport("libopencc.so.1.1")> Private Function opencc_convert_utf8(ByVal cc As IntPtr, ByVal s() As Byte, ByVal l As UIntPtr) As IntPtr
    End Function
    <DllImport("libopencc.so.1.1")> Private Sub opencc_convert_utf8_free(ByVal s As IntPtr)
    End Sub

    Private t2s, s2t As IntPtr

    Function StrConv(ByVal str As String, ByVal Conversion As VbStrConv, Optional ByVal LocaleID As Integer = 0) As String
        Try
            Return Strings.StrConv(str, Conversion, LocaleID)
        Catch ex As PlatformNotSupportedException
            Dim cc As IntPtr
            If Conversion = VbStrConv.SimplifiedChinese Then
                If t2s = IntPtr.Zero Then t2s = opencc_open("t2s.json")
                cc = t2s
            Else
                If s2t = IntPtr.Zero Then s2t = opencc_open("s2t.json")
                cc = s2t
            End If
            Dim b() As Byte = Encoding.UTF8.GetBytes(str)
            Dim r As IntPtr = opencc_convert_utf8(cc, b, New UIntPtr(CUInt(b.Length)))
            Dim l As Integer = 0
            While Marshal.ReadByte(r, l) <> 0
                l += 1
            End While
            Dim o(l - 1) As Byte
            Marshal.Copy(r, o, 0, l)
            opencc_convert_utf8_free(r)
            Return Encoding.UTF8.GetString(o)
        End Try
    End Function
End Module
