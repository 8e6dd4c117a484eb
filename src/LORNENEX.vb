' Reads and builds several binary layouts, plus two small helper classes. cEA parses a 32-byte
' little-endian header that holds four item counts and four offsets. Its nested 图像, 文字 and 音乐
' classes each wrap one record's bytes and decode fields on demand, with the 时间轴 and 风格 value
' types turning pairs of words back into bytes. cLs loads an archive whose header carries a
' 256-byte substitution table and a big-endian table of 12-byte entries; LsItem locates one entry
' and LSdecoding expands it with a bit-level code of literals and back-references. ComboBoxEx maps
' its selection to an integer, and c字符串 and c扩展 wrap predefined strings and fixed offsets read
' through exe.
Imports System.IO
Imports System.ComponentModel

''' <summary>
''' Keeps its own copy of the whole buffer but decodes only the header; the nested record classes
''' are built from separate byte arrays rather than from offsets into this one.
''' </summary>
Friend Class cEA
    Dim b() As Byte
    Dim size As UShort
    ''' <summary>
    ''' Parallel arrays filled in the same loop: counts come from offsets 8, 10, 12 and 14, and
    ''' Int32 offsets from 16, 20, 24 and 28.
    ''' </summary>
    Friend itemcount(3) As UShort
    Friend itemoffset(3) As Integer
    ''' <summary>
    ''' Image item types, in the order of mEA.s类型 and as the type word of frm动画's saved items.
    ''' </summary>
    Enum 类型
        单色 = 1
        ''' <summary>
        ''' Members after 单色 number upward from 1, so 继续动作 is 14. These are the literal numbers the
        ''' 图像 properties and 描述 test, and none of those tests mentions 9 or 10 (放大Ⅰ, 放大Ⅱ).
        ''' </summary>
        CGⅠ
        CGⅡ
        Y轴移动
        摇镜头Ⅰ
        摇镜头Ⅱ
        摇镜头ⅠandⅡ
        摇镜头ⅡandⅠ
        放大Ⅰ
        放大Ⅱ
        复制Ⅰ
        复制Ⅱ
        复制Ⅲ
        继续动作
    End Enum
    ''' <summary>
    ''' All bytes not set stay zero, so passing this array to New gives size 8, all counts 0 and all
    ''' offsets 0, and IsEA returns True for it; byte 6 is not read by New.
    ''' </summary>
    Shared Function head() As Byte()
        Dim h(31) As Byte
        h(0) = &H45
        h(1) = &H41
        h(2) = &H0
        h(3) = &H1
        h(4) = &H8
        h(5) = &H0
        h(6) = &H4
        Return h
    End Function
    ''' <summary>
    ''' Reads the first four bytes as a little-endian Int32, which matches bytes 0 to 3 as head
    ''' writes them; an array shorter than four bytes returns False instead of letting BitConverter
    ''' throw.
    ''' </summary>
    Shared Function IsEA(ByVal b() As Byte) As Boolean
        IsEA = False
        If b.Length >= 4 Then
            If BitConverter.ToInt32(b, 0) = &H1004145 Then Return True
        End If
    End Function
    Sub New(ByVal b() As Byte)
        Me.b = b.Clone
        size = BitConverter.ToUInt16(b, 4)
        ' Needs at least 32 bytes, because the last offset is read at 28; BitConverter throws
        ' ArgumentException on anything shorter.
        For i = 0 To 3
            itemcount(i) = BitConverter.ToUInt16(b, 8 + i * 2)
            itemoffset(i) = BitConverter.ToInt32(b, 16 + i * 4)
        Next
    End Sub
    ''' <summary>
    ''' The type word is at offset 2 and the timeline is at 4 to 7, followed by a payload whose
    ''' layout depends on the type. Each property returns its type's default (Color.Empty, 0, an
    ''' empty Rectangle) for types it does not list.
    ''' </summary>
    Class 图像
        Friend b() As Byte
        Sub New(ByVal b() As Byte)
            Me.b = b.Clone
        End Sub
        Public ReadOnly Property 类型() As UShort
            Get
                类型 = BitConverter.ToUInt16(b, 2)
            End Get
        End Property
        Public ReadOnly Property 时间轴() As 时间轴
            Get
                时间轴 = New 时间轴(BitConverter.ToUInt16(b, 4), BitConverter.ToUInt16(b, 6))
            End Get
        End Property
        Public ReadOnly Property 单色() As Color '单色
            Get
                Select Case 类型
                    Case 1
                        ' The stored alpha byte is discarded and the colour is rebuilt opaque, so
                        ' a stored &H00FF0000 comes back as fully opaque red.
                        Dim c As Color = Color.FromArgb(BitConverter.ToInt32(b, 8))
                        单色 = Color.FromArgb(c.R, c.G, c.B)
                End Select
            End Get
        End Property
        Public ReadOnly Property CG() As UShort 'CG编号
            Get
                Select Case 类型
                    Case 2, 3
                        CG = BitConverter.ToUInt16(b, 6)
                    ' For type 13, words 8 to 12 hold the two direction parts and the width, so
                    ' the CG number moves to offset 14.
                    Case 13
                        CG = BitConverter.ToUInt16(b, 14)
                End Select
            End Get
        End Property
        Public ReadOnly Property 风格() As Integer
            Get
                Select Case 类型
                    Case 4, 5, 6
                        风格 = BitConverter.ToInt32(b, 8)
                End Select
            End Get
        End Property
        Public ReadOnly Property 方向() As UShort
            Get
                Select Case 类型
                    Case 11, 12
                        方向 = BitConverter.ToUInt16(b, 8)
                    ' Combines two words, for example 2 + 1 * 4 = 6; 描述 passes the result to 方向Ⅱ,
                    ' while types 11 and 12 use the single word with 方向Ⅰ.
                    Case 13
                        方向 = BitConverter.ToUInt16(b, 8) + BitConverter.ToUInt16(b, 10) * 4
                End Select
            End Get
        End Property
        Public ReadOnly Property 宽度() As UShort
            Get
                Select Case 类型
                    Case 11, 12
                        宽度 = BitConverter.ToUInt16(b, 10)
                    Case 13
                        宽度 = BitConverter.ToUInt16(b, 12)
                End Select
            End Get
        End Property
        Public ReadOnly Property srcRect0() As Rectangle
            Get
                Select Case 类型
                    ' These types store left, top, right and bottom, and width and height are
                    ' derived by subtraction: stored 10, 20, 50, 80 gives Rectangle(10, 20, 40,
                    ' 60).
                    Case 5, 6
                        srcRect0 = New Rectangle(BitConverter.ToInt32(b, 12), BitConverter.ToInt32(b, 16), _
                                                 BitConverter.ToInt32(b, 20) - BitConverter.ToInt32(b, 12), _
                                                 BitConverter.ToInt32(b, 24) - BitConverter.ToInt32(b, 16))
                    ' Types 7 and 8 store x, y, width and height directly, so there is no
                    ' subtraction here or in the other rectangles of these types.
                    Case 7, 8
                        srcRect0 = New Rectangle(BitConverter.ToInt32(b, 8), BitConverter.ToInt32(b, 12), _
                                                 BitConverter.ToInt32(b, 16), BitConverter.ToInt32(b, 20))
                    Case 11, 12
                        srcRect0 = New Rectangle(BitConverter.ToInt32(b, 12), BitConverter.ToInt32(b, 16), _
                                                 BitConverter.ToInt32(b, 20) - BitConverter.ToInt32(b, 12), _
                                                 BitConverter.ToInt32(b, 24) - BitConverter.ToInt32(b, 16))
                End Select
            End Get
        End Property
        Public ReadOnly Property dstRect0() As Rectangle
            Get
                Select Case 类型
                    ' Type 4 has only a destination, stored at the same offsets and in the same
                    ' edge form as srcRect0 uses for types 5 and 6.
                    Case 4
                        dstRect0 = New Rectangle(BitConverter.ToInt32(b, 12), BitConverter.ToInt32(b, 16), _
                                                 BitConverter.ToInt32(b, 20) - BitConverter.ToInt32(b, 12), _
                                                 BitConverter.ToInt32(b, 24) - BitConverter.ToInt32(b, 16))
                    Case 5, 6
                        dstRect0 = New Rectangle(BitConverter.ToInt32(b, 28), BitConverter.ToInt32(b, 32), _
                                                 BitConverter.ToInt32(b, 36) - BitConverter.ToInt32(b, 28), _
                                                 BitConverter.ToInt32(b, 40) - BitConverter.ToInt32(b, 32))
                    Case 7, 8
                        dstRect0 = New Rectangle(BitConverter.ToInt32(b, 24), BitConverter.ToInt32(b, 28), _
                                                 BitConverter.ToInt32(b, 32), BitConverter.ToInt32(b, 36))
                    Case 11, 12
                        dstRect0 = New Rectangle(BitConverter.ToInt32(b, 28), BitConverter.ToInt32(b, 32), _
                                                 BitConverter.ToInt32(b, 36) - BitConverter.ToInt32(b, 28), _
                                                 BitConverter.ToInt32(b, 40) - BitConverter.ToInt32(b, 32))
                End Select
            End Get
        End Property
        Public ReadOnly Property srcRect1() As Rectangle
            Get
                Select Case 类型
                    ' The second rectangle pair for types 7 and 8 continues right after dstRect0,
                    ' at offsets 40 to 68.
                    Case 7, 8
                        srcRect1 = New Rectangle(BitConverter.ToInt32(b, 40), BitConverter.ToInt32(b, 44), _
                                                 BitConverter.ToInt32(b, 48), BitConverter.ToInt32(b, 52))
                End Select
            End Get
        End Property
        Public ReadOnly Property dstRect1() As Rectangle
            Get
                Select Case 类型
                    Case 7, 8
                        dstRect1 = New Rectangle(BitConverter.ToInt32(b, 56), BitConverter.ToInt32(b, 60), _
                                                 BitConverter.ToInt32(b, 64), BitConverter.ToInt32(b, 68))
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Builds a one-line summary from the type-specific properties. Type 0 gives "N/A", type 14
        ''' gives an empty string, and 9, 10 or any unknown type gives "不详".
        ''' </summary>
        Public Function 描述() As String
            Select Case 类型
                Case 0
                    描述 = "N/A"
                Case 1
                    Return 单色.Name
                Case 2, 3
                    Return "CG#" & CG
                Case 4
                    Return "@" & dstRect0.ToString
                Case 5, 6
                    Return srcRect0.ToString
                Case 7, 8
                    Return srcRect0.ToString & "=>" & srcRect1.ToString
                Case 11, 12
                    Return srcRect0.ToString & ",方向=" & 方向Ⅰ(方向) & ",宽度(像素)=" & CStr(宽度)
                Case 13
                    Return "CG#" & CG & ",方向=" & 方向Ⅱ(方向) & ",宽度(像素)=" & CStr(宽度)
                Case 14
                    Return ""
                Case Else
                    描述 = "不详"
            End Select
        End Function
    End Class
    ''' <summary>
    ''' Layout: timeline at 4 and 6, position at 8 and 10, size at 12, fade-in at 14 and 16,
    ''' fade-out at 18 and 20, and text from byte 24 to the end.
    ''' </summary>
    Class 文字
        Friend b() As Byte
        Sub New(ByVal b() As Byte)
            Me.b = b.Clone
        End Sub
        Public ReadOnly Property 时间轴() As 时间轴
            Get
                时间轴 = New 时间轴(BitConverter.ToUInt16(b, 4), BitConverter.ToUInt16(b, 6))
            End Get
        End Property
        Public ReadOnly Property 坐标() As Point
            Get
                坐标 = New Point(BitConverter.ToUInt16(b, 8), BitConverter.ToUInt16(b, 10))
            End Get
        End Property
        Public ReadOnly Property 字号() As UShort
            Get
                字号 = BitConverter.ToUInt16(b, 12)
            End Get
        End Property
        ''' <summary>
        ''' 风格's constructor takes the style first, so word 14 is the style and word 16 the
        ''' duration; 风格.GetBytes writes them back in that same order.
        ''' </summary>
        Public ReadOnly Property 淡入() As 风格
            Get
                淡入 = New 风格(BitConverter.ToUInt16(b, 14), BitConverter.ToUInt16(b, 16))
            End Get
        End Property
        Public ReadOnly Property 淡出() As 风格
            Get
                淡出 = New 风格(BitConverter.ToUInt16(b, 18), BitConverter.ToUInt16(b, 20))
            End Get
        End Property
        Public ReadOnly Property dp() As String
            Get
                ' Everything after the 24-byte fixed part is passed to 汉字 as the text, so the text
                ' length follows from the record length.
                Return 汉字(b, 24, b.Length - 24)
            End Get
        End Property
    End Class
    Class 音乐
        Friend b() As Byte
        Sub New(ByVal b() As Byte)
            Me.b = b.Clone
        End Sub
        ''' <summary>
        ''' Unlike 图像 and 文字, this record has a single start word at offset 4 rather than a 时间轴
        ''' pair.
        ''' </summary>
        Public ReadOnly Property 时间轴() As UShort
            Get
                时间轴 = BitConverter.ToUInt16(b, 4)
            End Get
        End Property
        Public ReadOnly Property 音轨() As UShort
            Get
                音轨 = BitConverter.ToUInt16(b, 6)
            End Get
        End Property
    End Class
    Structure 时间轴
        Public _Start As UShort
        Public _End As UShort
        ''' <summary>
        ''' The Integer arguments are narrowed to UShort, so a value outside 0 to 65535 throws
        ''' OverflowException.
        ''' </summary>
        Sub New(ByVal _Start As Integer, ByVal _End As Integer)
            Me._Start = _Start
            Me._End = _End
        End Sub
        Public Overrides Function ToString() As String
            ' 65535 in either field is shown as "-1"; otherwise the text is, for example, "10~20".
            If _Start = 65535 OrElse _End = 65535 Then
                Return "-1"
            Else
                Return _Start & "~" & _End
            End If
        End Function
        ''' <summary>
        ''' Produces two 2-byte little-endian arrays, start first, for ArrayCombine, which is the
        ''' order 图像 and 文字 read at offsets 4 and 6.
        ''' </summary>
        Public Function GetBytes() As Byte()
            Dim b(1)() As Byte
            b(0) = BitConverter.GetBytes(_Start)
            b(1) = BitConverter.GetBytes(_End)
            Return ArrayCombine(b)
        End Function
    End Structure
    Structure 风格
        Public _Duration As UShort
        Public _Style As Integer
        Sub New(ByVal _Style As Integer, ByVal _Duration As Integer)
            Me._Style = _Style
            Me._Duration = _Duration
        End Sub
        Public Overrides Function ToString() As String
            ' When 文字风格类型 reports 4 for the style, the duration is left out of the text entirely.
            Select Case 文字风格类型(_Style)
                Case 4
                    Return "Style=" & mEA.文字风格(_Style)
            End Select
            If _Duration = 65535 Then
                Return "Style=" & mEA.文字风格(_Style) & ",Duration=-1"
            Else
                Return "Style=" & mEA.文字风格(_Style) & ",Duration=" & _Duration
            End If
        End Function
        Public Function GetBytes() As Byte()
            Dim b(1)() As Byte
            ' The style is held as an Integer but written as a word; CUShort throws
            ' OverflowException for values outside 0 to 65535.
            b(0) = BitConverter.GetBytes(CUShort(_Style))
            b(1) = BitConverter.GetBytes(_Duration)
            Return ArrayCombine(b)
        End Function
    End Structure
End Class

''' <summary>
''' The archive layout is 16 leading bytes, then a 256-byte table copied into dic, then from 272 a
''' table of 12-byte big-endian entries (source length, result length, data offset).
''' </summary>
Friend Class cLs
    ''' <summary>
    ''' Template used when no path is given; New copies bytes 16 to 271 of it into dic.
    ''' </summary>
    Dim head() As Byte = { _
    &H4C, &H73, &H31, &H32, &H20, &H20, &H20, &H20, &H20, &H20, &H20, &H20, &H20, &H20, &H20, &H20, _
    &H0, &HA1, &HFF, &HA4, &H40, &HA6, &H41, &HA7, &HA5, &HAA, &H43, &HBA, &HA8, &HB3, &HAC, &H4B, &HB0, _
    &H49, &HAD, &H48, &HAB, &H4F, &H46, &HBB, &HA3, &HDA, &HB6, &HB9, &HA9, &HB7, &HB4, &HB5, &HAE, &HD3, &HAF, _
    &H6F, &HB1, &H6E, &HB8, &H1, &H61, &HF2, &HDC, &HB2, &HBE, &HCC, &HBC, &HFE, &HC1, &H4E, &H53, &HC2, &H44, _
    &H4, &H4C, &HEC, &HE2, &HC3, &HBF, &H51, &H5D, &HBD, &H8, &H80, &H62, &HFC, &HA2, &HA0, &H4D, &H69, &HC5, _
    &H77, &H75, &H68, &H2, &HC0, &HC4, &H63, &H3, &H60, &HCB, &HE8, &HE6, &HFD, &HC6, &H70, &HDD, &H57, &HFA, &H7C, _
    &H6A, &HE0, &H64, &HDB, &HE4, &HD5, &H55, &H5F, &HEF, &HD1, &HC7, &H73, &HD6, &H7D, &H47, &HD4, &HD2, &HF8, _
    &HF4, &H5, &H7E, &H6C, &H58, &HE7, &H30, &H72, &HEE, &H6B, &H9, &HD9, &H52, &HEA, &HC9, &HCE, &HF1, &HDE, &HF6, _
    &HD0, &H7, &HF3, &HCF, &HA, &H50, &HED, &H71, &H7A, &HC8, &H79, &H7B, &HDF, &H42, &H76, &H65, &HB, &HD8, &HEB, &H59, _
    &H4A, &HF7, &H5E, &HF9, &HE1, &HCD, &H5C, &H56, &HD7, &HFB, &H67, &HE5, &H10, &H20, &H5B, &H54, &HE9, &HF0, &H5A, &HC, _
    &H45, &HCA, &H78, &H74, &HE3, &H21, &HF5, &H16, &H32, &H13, &H66, &H1E, &H18, &H14, &H2A, &H12, &HE, &H2C, &H1D, &H81, _
    &H1A, &H17, &H6D, &H2E, &H19, &H1C, &HF, &H6, &HD, &H22, &H2B, &H26, &H11, &H2D, &H94, &H82, &H3C, &H15, &H3E, &H84, _
    &H28, &H29, &H34, &H3F, &H93, &H36, &H35, &H91, &H3A, &H86, &H3B, &H92, &H9B, &H88, &H38, &H96, &H24, &H97, &H8D, &H8C, _
    &H87, &H1B, &H3D, &H23, &H85, &H9C, &H2F, &H9E, &H83, &H25, &H99, &H95, &H98, &H8A, &H8E, &H33, &H89, &H90, &H31, &H27, _
    &H9A, &H37, &H7F, &H1F, &H8B, &H9D, &H39, &H9F, &H8F _
    }
    Friend b() As Byte
    ''' <summary>
    ''' Lookup used by LSdecoding: each literal code 0 to 255 is replaced by dic(code) in the
    ''' output.
    ''' </summary>
    Friend dic(255) As Byte
    Friend path As String
    Friend itemcount As Integer
    Sub New(Optional ByVal path As String = "")
        Me.path = path
        ' Cloning keeps the shared template unchanged when the new buffer is later edited.
        If path = "" Then b = head.Clone Else b = IO.File.ReadAllBytes(path)
        Array.Copy(b, 16, dic, 0, 256)
        ' A buffer holding only the header leaves itemcount at 0, so Item returns Nothing for
        ' every index.
        If b.Length > 272 Then
            Dim offset(3) As Byte
            Array.Copy(b, 280, offset, 0, 4)
            ' Assembles the first entry's data offset big-endian: bytes 00 00 01 50 give 336, and
            ' (336 - 276) \ 12 = 5 entries.
            Dim offset0 As Integer = (CInt(offset(0)) << 24) + (CInt(offset(1)) << 16) + (CInt(offset(2)) << 8) + offset(3)
            itemcount = (offset0 - 276) \ 12
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing when i is at or past itemcount.
    ''' </summary>
    Function Item(ByVal i As Integer) As LsItem
        If i < itemcount Then
            Item = New LsItem(Me, i)
        End If
    End Function
    Class LsItem
        Dim Ls As cLs
        Dim offset As Integer
        Friend tag As Integer
        Friend srclen As Integer
        Friend dstlen As Integer
        ''' <summary>
        ''' Entry i starts at 272 + 12 * i and holds three big-endian Int32 values, assembled the
        ''' same way the cLs constructor reads the first offset.
        ''' </summary>
        Sub New(ByVal Ls As cLs, ByVal i As Integer)
            Me.Ls = Ls
            tag = i
            Dim o(3) As Byte
            Array.Copy(Ls.b, 272 + 12 * i, o, 0, 4)
            srclen = (CInt(o(0)) << 24) + (CInt(o(1)) << 16) + (CInt(o(2)) << 8) + o(3)
            Array.Copy(Ls.b, 276 + 12 * i, o, 0, 4)
            dstlen = (CInt(o(0)) << 24) + (CInt(o(1)) << 16) + (CInt(o(2)) << 8) + o(3)
            Array.Copy(Ls.b, 280 + 12 * i, o, 0, 4)
            offset = (CInt(o(0)) << 24) + (CInt(o(1)) << 16) + (CInt(o(2)) << 8) + o(3)
        End Sub
        ''' <summary>
        ''' Copies srclen bytes from the archive buffer starting at the entry's offset; the copy is
        ''' independent of Ls.b.
        ''' </summary>
        Function 原始数据() As Byte()
            ReDim 原始数据(srclen - 1)
            Array.Copy(Ls.b, offset, 原始数据, 0, srclen)
        End Function
        Function 解压后数据() As Byte()
            ' Equal source and result lengths mean the entry is stored as is, so the raw copy is
            ' returned without decoding.
            If srclen = dstlen Then
                Return 原始数据()
            Else
                Dim s As New LSdecoding(原始数据(), Ls, dstlen)
                解压后数据 = s.decoding()
            End If
        End Function
    End Class
    Class LSdecoding
        Dim r As BinaryReader
        Dim dic() As Byte
        Dim l As Integer
        ''' <summary>
        ''' bit counts the unread bits left in bt, and bt keeps those bits shifted to the top. Both
        ''' persist between getbit calls, so a code can span byte boundaries.
        ''' </summary>
        Dim bit As Integer
        Dim bt As Integer
        Sub New(ByVal b() As Byte, ByVal Ls As cLs, ByVal l As Integer)
            r = New BinaryReader(New IO.MemoryStream(b))
            dic = Ls.dic
            Me.l = l
        End Sub
        Function decoding() As Byte()
            bit = 0
            ' The output is sized to the requested length; l then counts the bytes still missing
            ' and is lowered in place.
            ReDim decoding(l - 1)
            Dim d() As Byte = decoding
            Dim p As Integer = 0
            Dim c As Integer = 0
            Dim de As Integer = 0
            While True
                c = getcode()
                If c < 256 Then
                    d(p) = dic(c)
                    p += 1
                    l -= 1
                Else
                    ' A code of 256 or more is a back-reference: the distance is c - 256 and the
                    ' length is the next code plus 3. For example, 257 followed by 2 copies 5
                    ' bytes from one position back, repeating the last byte five times.
                    c -= 256
                    de = getcode()
                    de += 3
                    For i = 1 To de
                        ' Copying one byte at a time lets the source overlap bytes written earlier
                        ' in the same run; Math.Max turns a distance reaching before the start
                        ' into index 0.
                        d(p) = d(Math.Max(p - c, 0))
                        p += 1
                        ' Stops as soon as the buffer is full, even in the middle of a run.
                        If p > UBound(decoding) Then Exit Function
                    Next
                    l -= de
                End If
                ' A run can push l below zero, so the test is <= 0 rather than = 0.
                If l <= 0 Then Exit Function
            End While
        End Function
        ''' <summary>
        ''' Reads a prefix of 1 bits ended by a 0 into c, with n as the prefix length, then adds n
        ''' more bits. So "0" covers 0 to 1, "10" covers 2 to 5 and "110" covers 6 to 13; the bits
        ''' 1,0,1,1 give 2 + 3 = 5.
        ''' </summary>
        Function getcode() As Integer
            Dim d As Integer
            Dim c As Integer
            Dim n As Integer = 0
            While True
                d = getbit(1)
                c *= 2
                c += d
                n += 1
                If d = 0 Then Exit While
            End While
            ' n is at least 1 here, so getbit is never asked for 0 bits, a count its Loop Until l
            ' = 0 would not stop on.
            d = getbit(n)
            c += d
            Return c
        End Function
        ''' <summary>
        ''' Returns l bits, most significant first; running out of input makes ReadByte throw
        ''' EndOfStreamException.
        ''' </summary>
        Function getbit(ByVal l As Integer) As Integer
            Dim r As Integer
            Do
                If bit = 0 Then
                    bt = Me.r.ReadByte
                    bit = 8
                End If
                bit -= 1
                r *= 2
                ' Takes the top bit by comparison and subtraction, then shifts the rest up; the
                ' byte &HA0 yields the bits 1, 0, 1 in turn.
                If bt > &H7F Then
                    r += 1
                    bt -= &H80
                End If
                bt *= 2
                l -= 1
            Loop Until l = 0
            Return r
        End Function
    End Class
End Class

''' <summary>
''' 带有取值方法的<see cref="ComboBox"></see>
''' </summary>
<ToolboxBitmap(GetType(ComboBox))> _
Public Class ComboBoxEx
    Inherits ComboBox
    ''' <summary>
    ''' 初始化，并将<see cref="DropDownStyle"></see>设为<see cref="ComboBoxStyle.DropDownList"></see>
    ''' </summary>
    Sub New()
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub
    ''' <summary>
    ''' When set, Value is taken from the item text instead of the item's position.
    ''' </summary>
    Private _na As Boolean
    ''' <summary>
    ''' 是否包含未定义的选项
    ''' </summary>
    <DefaultValue(False)> _
    Public Property NA() As Boolean
        Get
            Return _na
        End Get
        Set(ByVal value As Boolean)
            _na = value
        End Set
    End Property
    ''' <summary>
    ''' 获取当前选择的值
    ''' </summary>
    ''' <value>为-1时表示无可用的选项</value>
    Property Value() As Integer
        Get
            ' An empty list or no selection gives -1.
            If Items.Count > 0 AndAlso SelectedIndex > -1 Then
                If _na Then
                    Return GetInt(SelectedItem)
                Else
                    Return SelectedIndex
                End If
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            If Items.Count > 0 Then
                If _na Then
                    ' FindString matches the first item whose text begins with the number's
                    ' digits, ignoring case. Otherwise the item beginning with "N/A" is chosen,
                    ' and if there is none FindString gives -1, which clears the selection.
                    If value > -1 AndAlso FindString(value) > -1 Then
                        SelectedIndex = FindString(value)
                    Else
                        SelectedIndex = FindString("N/A")
                    End If
                Else
                    Select Case value
                        ' Without NA the value is the index itself; anything outside the list
                        ' clears the selection.
                        Case 0 To Items.Count - 1
                            SelectedIndex = value
                        Case Else
                            SelectedIndex = -1
                    End Select
                End If
            Else
                SelectedIndex = -1
            End If
        End Set
    End Property
End Class

''' <summary>
''' 预定义的字符串
''' </summary>
Class c字符串
    ''' <summary>
    ''' 0 to 41 map to 字符串(4000 + i), so 5 reads 字符串(4005); any other index returns Nothing.
    ''' </summary>
    Public Shared Function 音乐(ByVal i As Integer)
        Select Case i
            Case 0 To 41
                Return 字符串(4000 + i)
        End Select
    End Function
End Class

''' <summary>
''' Each property reads or writes a single byte at a fixed offset through exe; the setters write
''' straight through with no caching.
''' </summary>
Class c扩展
    Property 开场动画编号() As SByte
        Get
            Return exe.ReadSByte(&HB2474)
        End Get
        Set(ByVal value As SByte)
            exe.WriteSByte(&HB2474, value)
        End Set
    End Property
    Property 通关动画起始编号() As SByte
        Get
            Return exe.ReadSByte(&H5FED4)
        End Get
        Set(ByVal value As SByte)
            exe.WriteSByte(&H5FED4, value)
        End Set
    End Property
    ReadOnly Property 自定义海员姓名() As Boolean
        Get
            ' True only when that byte equals &HC1.
            Return exe.ReadByte(&H109FE7) = &HC1
        End Get
    End Property
    ReadOnly Property 文字风格(ByVal i As Integer) As Byte
        Get
            Select Case i
                ' 1 to 21 map to consecutive bytes from &H473B0, with i = 1 reading the first of
                ' them; any other index returns 0.
                Case 1 To 21
                    Return exe.ReadByte(&H473B0 + i - 1)
            End Select
        End Get
    End Property
End Class
