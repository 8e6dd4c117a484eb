''' <summary>
''' The exe holds 235 sailor names from &amp;H100000, one 48-byte record each: 名字, 教名 and 姓氏 as
''' three 16-byte zero-terminated Big5 fields. Name.dk4 holds the custom names as the same records
''' from offset 0.
''' </summary>
Class c海员名
    Friend 名字, 教名, 姓氏 As String
    Sub New(ByVal ms As MemoryStreamEx, ByVal add As Integer)
        名字 = 汉字(ms, add)
        教名 = 汉字(ms, add + 16)
        姓氏 = 汉字(ms, add + 32)
    End Sub
    Shared Sub ReadAll()
        For i As Integer = 0 To UBound(i海员名)
            i海员名(i) = New c海员名(exe, &H100000 + i * 48)
        Next
    End Sub
End Class

Class c海员名_自定义
    Inherits c海员名
    Sub New(ByVal ms As MemoryStreamEx, ByVal add As Integer)
        MyBase.New(ms, add)
    End Sub
    Shared Shadows Sub ReadAll()
        For i As Integer = 0 To UBound(i海员名_自定义)
            i海员名_自定义(i) = New c海员名_自定义(npc, i * 48)
        Next
    End Sub
End Class
