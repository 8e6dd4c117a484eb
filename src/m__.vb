''' <summary>
''' Returns name parts by index from two 235-entry tables, using i海员名_自定义 instead of i海员名 whenever
''' myModule.i扩展.自定义海员姓名 is set. 名字, 教名 and 姓氏 each return one part. 海员 passes all three parts to
''' 姓名格式: type 0 returns fn alone, type 1 adds ln after "·", and type 2 adds mn and then ln,
''' skipping empty parts. For example, fn "A", mn "" and ln "B" with type 2 give "A·B". An index
''' outside 0 to 234, or an unknown type, falls out of the Select and returns Nothing.
''' </summary>
Module m海员
    Friend i海员名(234) As c海员名
    Friend i海员名_自定义(234) As c海员名_自定义
    Public ReadOnly Property 名字(i As Integer) As String
        Get
            Select Case i
                Case 0 To UBound(i海员名)
                    If myModule.i扩展.自定义海员姓名 Then
                        Return i海员名_自定义(i).名字
                    Else
                        Return i海员名(i).名字
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property 教名(i As Integer) As String
        Get
            Select Case i
                Case 0 To UBound(i海员名)
                    If myModule.i扩展.自定义海员姓名 Then
                        Return i海员名_自定义(i).教名
                    Else
                        Return i海员名(i).教名
                    End If
            End Select
        End Get
    End Property
    Public ReadOnly Property 姓氏(i As Integer) As String
        Get
            Select Case i
                Case 0 To UBound(i海员名)
                    If myModule.i扩展.自定义海员姓名 Then
                        Return i海员名_自定义(i).姓氏
                    Else
                        Return i海员名(i).姓氏
                    End If
            End Select
        End Get
    End Property
    Public Function 海员(i As Integer, Optional type As Integer = 0) As String
        Select Case i
            Case 0 To UBound(i海员名)
                If myModule.i扩展.自定义海员姓名 Then
                    With i海员名_自定义(i)
                        Return 姓名格式(.名字, .姓氏, .教名, type)
                    End With
                Else
                    With i海员名(i)
                        Return 姓名格式(.名字, .姓氏, .教名, type)
                    End With
                End If
        End Select
    End Function
    Public Function 姓名格式(fn As String, ln As String, mn As String, Optional type As Integer = 0) As String
        Select Case type
            Case 0
                Return fn
            Case 1
                Return fn & If(Len(ln) = 0, "", "·" & ln)
            Case 2
                Return fn & If(Len(mn) = 0, "", "·" & mn) & If(Len(ln) = 0, "", "·" & ln)
        End Select
    End Function
End Module
