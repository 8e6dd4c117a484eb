' Turns a decompressed image record into a complete 8-bit BMP file in memory. The record holds,
' from offset 2, a UInt16 palette count P, an Int32 width, an Int32 height, P RGB triplets, then
' width×height palette indices. The list overload lets an entry whose count is 0 borrow item 0's
' palette. 半透明 builds drawing attributes that scale alpha to 0.75.
Imports System.Drawing.Imaging
Imports System.IO

Friend Module mBitmap
    ''' <summary>
    ''' Item 0 converts directly. For other items, item 0's palette is read first and passed in only
    ''' when item i stores a palette count of 0.
    ''' </summary>
    Public Function PbToBmp(ByVal Ls As cLs, ByVal i As Integer) As Byte()
        Dim b() As Byte = Ls.Item(0).解压后数据
        If i = 0 Then
            Return PbToBmp(b)
        Else
            Dim m As New MemoryStream(b)
            Dim r As New BinaryReader(m)
            With r
                Dim P As UShort
                Dim Pal() As Color
                m.Position = 2
                P = .ReadUInt16
                ' These reads skip item 0's width and height to reach its palette triplets.
                .ReadInt32()
                .ReadInt32()
                ReDim Pal(P - 1)
                For lp As Integer = 0 To P - 1
                    Pal(lp) = Color.FromArgb(.ReadByte, .ReadByte, .ReadByte)
                Next
                b = Ls.Item(i).解压后数据
                m = New MemoryStream(b)
                r = New BinaryReader(m)
                With r
                    m.Position = 2
                    P = .ReadUInt16
                    If P = 0 Then
                        Return PbToBmp(b, Pal)
                    Else
                        Return PbToBmp(b)
                    End If
                End With
            End With
        End If
    End Function

    Public Function PbToBmp(ByVal Pb() As Byte, Optional ByVal Pal() As Color = Nothing) As Byte()
        Dim m As New MemoryStream(Pb)
        Dim r As New BinaryReader(m)
        Dim mbmp As New MemoryStream
        Dim w As New BinaryWriter(mbmp)
        With r
            Dim P As UShort
            m.Position = 2
            P = .ReadUInt16
            ' With a passed palette no triplets are read from Pb, so pixel data is read straight
            ' after the height.
            If Pal IsNot Nothing Then P = Pal.Length
            ' 54 is the 14-byte file header plus the 40-byte info header, and each palette entry
            ' adds 4 bytes, so 256 colours give a pixel offset of 1078.
            Dim c As UInteger = 54 + P * 4
            Dim w1 As Integer = .ReadInt32
            Dim h1 As Integer = .ReadInt32
            Dim decompressLength As UInteger = w1 * h1
            Dim w2 As Integer
            ' BMP rows are padded to a multiple of 4 bytes, e.g. width 10 gives rows of 12.
            If w1 Mod 4 = 0 Then w2 = w1 Else w2 = ((w1 \ 4) + 1) * 4
            Dim bodyLength As UInteger = w2 * h1
            Dim c2 As UInteger = c + bodyLength
            If Pal Is Nothing Then
                ReDim Pal(P - 1)
                For lp As Integer = 0 To P - 1
                    Pal(lp) = Color.FromArgb(.ReadByte, .ReadByte, .ReadByte)
                Next
            End If
            Dim dArr() As Byte = .ReadBytes(decompressLength)
            With w
                ' Header written in order: signature, file size, reserved 0, pixel offset, info
                ' size 40, width, height, 1 plane, 8 bits per pixel, no compression, image size, 8
                ' zero bytes for resolution, then P as colours used and important.
                .Write(Text.Encoding.Default.GetBytes("BM"))
                .Write(c2)
                .Write(0)
                .Write(c)
                .Write(40)
                .Write(w1)
                .Write(h1)
                .Write(CUShort(1))
                .Write(CUShort(8))
                .Write(0)
                .Write(bodyLength)
                .Write(0L)
                .Write(CUInt(P))
                .Write(CUInt(P))
                ' BMP palette entries are stored blue, green, red, then a zero byte.
                For lp As Integer = 0 To P - 1
                    .Write(Pal(lp).B)
                    .Write(Pal(lp).G)
                    .Write(Pal(lp).R)
                    .Write(CByte(0))
                Next
                ' A positive height means bottom-up rows, so source rows are written last first
                ' and each row is padded with zeros.
                For j As Integer = h1 - 1 To 0 Step -1
                    For i As Integer = 0 To w2 - 1
                        .Write(If(i < w1, dArr(j * w1 + i), CByte(0)))
                    Next
                Next
            End With
        End With
        Return mbmp.ToArray
    End Function

    ''' <summary>
    ''' The matrix keeps RGB unchanged and multiplies alpha by 0.75.
    ''' </summary>
    Public Function 半透明() As ImageAttributes
        Dim nia = New ImageAttributes
        Dim mat As New ColorMatrix(New Single()() _
        {
            New Single() {1, 0, 0, 0, 0},
            New Single() {0, 1, 0, 0, 0},
            New Single() {0, 0, 1, 0, 0},
            New Single() {0, 0, 0, 0.75, 0},
            New Single() {0, 0, 0, 0, 1}
        })
        nia.SetColorMatrix(mat)
        Return nia
    End Function

End Module
