' Converts between .NET strings and Big5 byte strings. Decoding collects bytes up to a zero
' terminator, decodes them as Big5 and converts the result to simplified characters. Encoding
' converts to traditional characters, encodes as GB2312, converts those bytes to Big5, then fixes
' the length or appends a terminator.
Imports System.Text

Friend Module mChar

    Public Function Big5() As Encoding
        Return Encoding.GetEncoding("big5")
    End Function

    Public Function GB() As Encoding
        Return Encoding.GetEncoding("gb2312")
    End Function

    Public Function 汉字(ByVal a() As Byte, ByVal index As Integer, ByVal count As Integer) As String
        ' A zero first byte or a non-positive count gives "". Otherwise at most count bytes are
        ' taken, stopping before a zero, so bytes A,B,0,C with count 4 yield A,B.
        If count > 0 AndAlso a(index) Then
            Dim b(0) As Byte
            Dim j As Integer
            b(0) = a(index)
            j = 1
            While j < count
                If a(index + j) = 0 Then Exit While
                ReDim Preserve b(UBound(b) + 1)
                b(UBound(b)) = a(index + j)
                j += 1
            End While
            汉字 = Big5.GetString(b)
            汉字 = StrConv(汉字, VbStrConv.SimplifiedChinese)
        Else
            汉字 = ""
        End If
    End Function

    ''' <summary>
    ''' Same decoding read from the stream at offset add, with no length limit: bytes are taken
    ''' until a zero byte.
    ''' </summary>
    Public Function 汉字(ByVal ms As MemoryStreamEx, ByVal add As Integer) As String
        Dim bt As Byte = ms.ReadByte(add)
        If bt Then
            Dim b(0) As Byte
            b(0) = bt
            While True
                add += 1
                bt = ms.ReadByte(add)
                If bt = 0 Then Exit While
                ReDim Preserve b(UBound(b) + 1)
                b(UBound(b)) = bt
            End While
            汉字 = Big5.GetString(b)
            汉字 = StrConv(汉字, VbStrConv.SimplifiedChinese)
        Else
            汉字 = ""
        End If
    End Function

    ''' <summary>
    ''' Counts GB2312 bytes of the traditional form, before any padding or terminator that 编码 adds.
    ''' </summary>
    Public Function 编码长度(ByVal s As String) As Integer
        s = StrConv(s, VbStrConv.TraditionalChinese)
        Return GB.GetByteCount(s)
    End Function

    Public Function 编码(ByVal s As String, Optional ByVal l As Integer = 0) As Byte()
        s = StrConv(s, VbStrConv.TraditionalChinese)
        Dim b() As Byte
        b = GB.GetBytes(s)
        b = Encoding.Convert(GB, Big5, b)
        ' A positive l truncates or zero-pads to exactly l bytes. Otherwise one zero terminator is
        ' appended, so "ab" becomes 3 bytes.
        If l > 0 Then
            ReDim Preserve b(l - 1)
        Else
            ReDim Preserve b(UBound(b) + 1)
        End If
        Return b
    End Function

End Module
