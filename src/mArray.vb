''' <summary>
''' Byte-array helpers that compare arrays, convert them to and from space-separated hex text, join
''' them in order, and pack a Rectangle into 16 bytes as four Int32 values in a layout chosen by a
''' numeric code.
''' </summary>
Friend Module mArray
    ''' <summary>
    ''' Arrays of different length are unequal at once. Otherwise the loop stops at the first
    ''' differing byte.
    ''' </summary>
    Public Function ArrayEqual(ByVal a() As Byte, ByVal b() As Byte) As Boolean
        Dim k As Boolean = True
        If a.Length = b.Length Then
            Dim m As Integer = a.Length
            For i As Integer = 0 To m - 1
                If a(i) <> b(i) Then
                    k = False
                    Exit For
                End If
            Next
        Else
            k = False
        End If
        Return k
    End Function

    ''' <summary>
    ''' E.g. {1, 255} becomes "01 FF".
    ''' </summary>
    Public Function ArraytoStr(ByVal b() As Byte) As String
        Return BitConverter.ToString(b).Replace("-", " ")
    End Function

    ''' <summary>
    ''' Inverse of ArraytoStr: each space-separated token is parsed as base-16, so "01 FF" gives {1,
    ''' 255}.
    ''' </summary>
    Public Function StrtoArray(ByVal str As String) As Byte()
        Dim b() As Byte
        Dim s() As String = Split(str, " ")
        Dim m As Integer = s.Length
        ReDim b(m - 1)
        For i As Integer = 0 To m - 1
            b(i) = Convert.ToByte(s(i), 16)
        Next
        Return b
    End Function

    Public Function ArrayCombine(ByVal ParamArray arrays()() As Byte) As Object
        Dim s As New List(Of Byte)
        For Each b() As Byte In arrays
            s.AddRange(b)
        Next
        Return s.ToArray
    End Function

    ''' <summary>
    ''' For n 4–6 or 9–12 it writes X, Y, right and bottom, and for 7–8 X, Y, width and height.
    ''' Rectangle(10,20,30,40) with n=5 gives 10, 20, 40, 60.
    ''' </summary>
    Public Function RectangletoArray(ByVal n As Integer, ByVal r As Rectangle) As Byte()
        Dim b() As Byte
        Dim fields()() As Byte
        Select Case n
            Case 4 To 6, 9 To 12
                ReDim fields(3)
                fields(0) = BitConverter.GetBytes(r.X)
                fields(1) = BitConverter.GetBytes(r.Y)
                fields(2) = BitConverter.GetBytes(r.X + r.Width)
                fields(3) = BitConverter.GetBytes(r.Y + r.Height)
                b = ArrayCombine(fields)
            Case 7 To 8
                ReDim fields(3)
                fields(0) = BitConverter.GetBytes(r.X)
                fields(1) = BitConverter.GetBytes(r.Y)
                fields(2) = BitConverter.GetBytes(r.Width)
                fields(3) = BitConverter.GetBytes(r.Height)
                b = ArrayCombine(fields)
        End Select
        Return b
    End Function
End Module
