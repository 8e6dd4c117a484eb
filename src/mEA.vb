' Turns numeric codes into display text using label arrays filled once in the module's
' constructor. Each lookup range-checks its index and returns Nothing when it is out of range. The
' one exception is 文字风格类型, which maps through i扩展.文字风格 and falls back to 4, the last entry of
' s文字风格.
Imports CalneNex.myModule
Module mEA

    Friend s类型(), s风格(), s文字风格(), s方向Ⅰ(), s方向Ⅱ() As String

    ''' <summary>
    ''' A module's Sub New runs once before its first member is used, so these arrays are ready for
    ''' every lookup below.
    ''' </summary>
    Sub New()
        s类型 = New String() {"N/A", "设定单色", "设定CGⅠ", "设定CGⅡ", "绘制单色", "绘制CGⅠ", "绘制CGⅡ", "平移CGⅠ", "平移CGⅡ", "不详Ⅰ", "不详Ⅱ", "插入CGⅠ", "插入CGⅡ", "CG特效", "绘制文字"}

        s风格 = New String() {"N/A", "插入(↓)", "插入(↑)", "插入(→)", "插入(←)", "粒子", "百叶窗(↔)", "百叶窗(↕)", "阶梯状", "方块切换(向内)", "方块切换(向外)", "方块破碎(向内)", "方块破碎(向外)", "幕布(↓)", "幕布(↑)", "幕布(→)", "幕布(←)", "方块填充(顺时针)", "方块填充(逆时针)", "圆形填充(向内)", "圆形填充(向外)", "粒子"}

        s文字风格 = New String() {"飞入", "粒子", "幕布", "粒子", "N/A"}

        s方向Ⅰ = New String() {"↓", "↑", "→", "←"}

        s方向Ⅱ = New String() {"→", "↑", "↘", "↗", "←", "↓", "↖", "↙"}
    End Sub

    Function 说明(ByVal i As Integer) As String
        With i扩展
            Select Case i
                ' Codes below .开场动画编号 form the first group, and a code equal to it gets its own
                ' label. A code in the run of UBound(m海员.i海员名)+1 codes from .通关动画起始编号 appends the
                ' entry of m海员.海员 at its offset; any other code returns Nothing.
                Case Is < .开场动画编号
                    说明 = "剧本动画"
                Case .开场动画编号
                    说明 = "开场动画"
                Case .通关动画起始编号 To .通关动画起始编号 + UBound(m海员.i海员名)
                    说明 = "通关动画：" & m海员.海员(i - .通关动画起始编号, 1)
            End Select
        End With
    End Function

    Function 类型(ByVal i As Integer) As String
        Select Case i
            Case Is < 0, Is > UBound(s类型)
            Case Else
                类型 = s类型(i)
        End Select
    End Function

    Function 风格(ByVal i As Integer) As String
        Select Case i
            Case Is < 0, Is > UBound(s风格)
            Case Else
                风格 = s风格(i)
        End Select
    End Function
    
    Function 方向Ⅰ(ByVal i As Integer) As String
        Select Case i
            Case Is < 0, Is > UBound(s方向Ⅰ)
            Case Else
                方向Ⅰ = s方向Ⅰ(i)
        End Select
    End Function

    Function 方向Ⅱ(ByVal i As Integer) As String
        Select Case i
            Case Is < 0, Is > UBound(s方向Ⅱ)
            Case Else
                方向Ⅱ = s方向Ⅱ(i)
        End Select
    End Function

    Function 文字风格类型(ByVal i As Integer) As Integer
        Select Case i
            Case Is < 1, Is > 21
            Case Else
                Return i扩展.文字风格(i)
        End Select
        Return 4
    End Function

    Function 文字风格(ByVal i As Integer) As String
        Return s文字风格(文字风格类型(i))
    End Function

    Function 音轨名(ByVal i As Integer) As String
        Select Case i
            ' Codes 2 to 25 map to c字符串.音乐 entries 0 to 23.
            Case Is < 2, Is > 25
            Case Else
                音轨名 = c字符串.音乐(i - 2)
        End Select
    End Function

End Module
