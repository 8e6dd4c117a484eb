''' <summary>
''' Reads strings from the decompressed data of mesfile entries, guided by two tables in exe. The
''' first holds a start string number and a length for each file, 4 bytes per file. The second is a
''' running list of UShort offsets, where entries k and k+1 bound string k inside its file's data.
''' 字符串所在文件 finds a string's file, and 字符串 decodes its bytes as Big5, cuts them at the first NUL and
''' converts them to Simplified Chinese. A following offset of 0 marks a file's final string, which
''' then runs to the file's clamped length.
''' </summary>
Module m字符串
    
    Public Function 字符串文件编号上限() As Integer
        Return exe.ReadByte(7738 + 465274)
    End Function
    Public Function 字符串编号上限() As Integer
        Dim pos As Integer = 502128 + 1004384 + 起始字符串编号(字符串文件编号上限()) * 2
        Dim x As Integer
        Dim l As Integer
        With mesfile.Item(字符串文件编号上限())
            l = 字符串文件长度(字符串文件编号上限())
            If l > .dstlen Then l = .dstlen
            x = 起始字符串编号(字符串文件编号上限())

            Dim i As UShort
            Do
                ' Steps from the last file's first string until the next offset is 0 or equals
                ' that file's length, giving the number of its final string.
                i = exe.ReadUShort(502128 + 1004384 + 2 + x * 2)
                If i = 0 OrElse i = l Then Exit Do
                x += 1
            Loop
            Return x
        End With
    End Function
    Public Function 起始字符串编号(i As Integer) As Integer
        Select Case i
            Case 0 To 字符串文件编号上限()
                Return exe.ReadUShort(1004360 + 502000 + i * 4)
        End Select
    End Function
    Public Function 字符串文件长度(i As Integer) As Integer
        Select Case i
            Case 0 To 字符串文件编号上限()
                Dim x As UShort = exe.ReadUShort(1004362 + 502000 + i * 4)
                With mesfile.Item(i)
                    If x > .dstlen Then x = .dstlen
                End With
                Return x
        End Select
    End Function
    Public Function 字符串所在文件(i As Integer) As Integer
        For c = 0 To 字符串文件编号上限()
            ' Assumes ascending start numbers. With starts 0, 120 and 300, i = 150 reaches 300 >
            ' 150 and returns 1; an i beyond every start gets the last file.
            If 起始字符串编号(c) = i Then Return c
            If 起始字符串编号(c) > i Then Return c - 1
        Next
        Return 字符串文件编号上限()
    End Function
    Public Function 字符串(i As Integer) As String
        Dim j As Integer = 字符串所在文件(i)
        Select Case j
            Case 0 To 字符串文件编号上限()
                ' The last file has no following file to bound it, so i must not pass 字符串编号上限
                ' there; otherwise Nothing is returned.
                If j < 字符串文件编号上限() OrElse i <= 字符串编号上限() Then
                    With mesfile.Item(j)

                        Dim x As UShort = exe.ReadUShort(502128 + 1004384 + i * 2)
                        Dim y As UShort = exe.ReadUShort(502128 + 1004384 + 2 + i * 2)
                        If y = 0 Then y = 字符串文件长度(j)
                        Dim str As String
                        str = Big5().GetString(.解压后数据, x, y - x)
                        If str.IndexOf(ControlChars.NullChar) >= 0 Then str = str.Substring(0, str.IndexOf(ControlChars.NullChar))
                        str = StrConv(str, VbStrConv.SimplifiedChinese)
                        Return str
                    End With
                End If
        End Select
    End Function
    Public Sub 所有字符串()
        ' k is not reset per file, because the offset table is one list running across all files;
        ' each file's part ends where y reaches its length.
        Dim k As Integer = 0
        For j = 0 To 字符串文件编号上限()
            With mesfile.Item(j)
                Dim l As Integer = exe.ReadUShort(1004362 + 502000 + j * 4)
                If l > .dstlen Then l = .dstlen
                Dim y As UShort
                Do
                    Dim x As UShort = exe.ReadUShort(502128 + 1004384 + k * 2)
                    y = exe.ReadUShort(502128 + 1004384 + 2 + k * 2)
                    If y = 0 Then y = l
                    Dim str As String
                    str = Big5().GetString(.解压后数据, x, y - x)
                    If str.IndexOf(ControlChars.NullChar) >= 0 Then str = str.Substring(0, str.IndexOf(ControlChars.NullChar))
                    str = str.Replace(vbLf, "")
                    str = StrConv(str, VbStrConv.SimplifiedChinese)
                    k += 1
                Loop Until y = l
            End With
        Next
    End Sub
End Module
