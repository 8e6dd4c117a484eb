Imports System.Drawing
Imports System.IO
Imports System.Text

''' <summary>
''' Stands in for the game's own files, which can't be had here: writes one sample game folder
''' (game.exe, EVA.dk4, EventBG1..8.dk4, EvFrame.dk4, mesfile.dk4, Name.dk4, Sound\TrackNN.mp3),
''' each built from the structures the editor reads. Run: mono SampleGame.exe FOLDER [--custom-names]
''' </summary>
Public Module SampleGame

    Private ReadOnly Big5 As Encoding = Encoding.GetEncoding("big5")
    ' The archives' literal table: code c stands for byte c Xor (c >> 1), a permutation.
    Private ReadOnly Dic(255), Inv(255) As Byte

    Sub New()
        For c As Integer = 0 To 255
            Dic(c) = CByte(c Xor (c >> 1))
            Inv(Dic(c)) = CByte(c)
        Next
    End Sub

    Sub Main(ByVal args() As String)
        Console.WriteLine(Write(args(0), args.Contains("--custom-names")))
    End Sub

    ''' <summary>
    ''' Writes the folder and returns the path of its exe. With customNames the exe takes its sailor
    ''' names from Name.dk4.
    ''' </summary>
    Public Function Write(ByVal folder As String, Optional ByVal customNames As Boolean = False) As String
        Directory.CreateDirectory(Path.Combine(folder, "Sound"))
        Dim exe(1519999) As Byte
        exe(&HB2474) = 3                       '开场动画编号
        exe(&H5FED4) = 4                       '通关动画起始编号
        If customNames Then exe(&H109FE7) = &HC1
        For i As Integer = 1 To 21             '文字风格 types 0..4
            exe(&H473B0 + i - 1) = CByte(i Mod 5)
        Next
        Names(exe, &H100000, {"拉斐爾", "麗璐", "艾爾尼", "傑多", "蒂雅", "奧托", "卡蜜拉", "阿爾"}, {"卡斯特", "諾斯", "巴爾", "羅德"})
        Dim npc(235 * 48 - 1) As Byte
        Names(npc, 0, {"自訂", "測試"}, {"海員"})

        ' String file 0 holds strings 0..3999, file 1 the music track names 4000..4041.
        Dim files As New List(Of Byte())
        Dim n As Integer = 0
        exe(473012) = 1
        For f As Integer = 0 To 1
            Dim ms As New MemoryStream
            PutUShort(exe, 1506360 + 4 * f, n)
            For k As Integer = 0 To If(f = 0, 3999, 41)
                PutUShort(exe, 1506512 + 2 * n, ms.Length)
                Dim s As String = If(f = 0, "訊息" & n, {"海風", "港灣", "決戰", "黎明", "歸航", "遠洋"}(k Mod 6) & "樂章" & k)
                Dim b() As Byte = Big5.GetBytes(s & ControlChars.NullChar)
                ms.Write(b, 0, b.Length)
                n += 1
            Next
            PutUShort(exe, 1506362 + 4 * f, ms.Length)
            files.Add(ms.ToArray)
        Next

        File.WriteAllBytes(Path.Combine(folder, "game.exe"), exe)
        File.WriteAllBytes(Path.Combine(folder, "Name.dk4"), npc)
        File.WriteAllBytes(Path.Combine(folder, "mesfile.dk4"), Ls(files))
        File.WriteAllBytes(Path.Combine(folder, "EVA.dk4"), Ls(Animations()))
        File.WriteAllBytes(Path.Combine(folder, "EvFrame.dk4"), Ls(Frame()))
        For a As Integer = 1 To 8
            Dim cgs As New List(Of Byte())
            For i As Integer = (a - 1) * 50 To If(a = 8, 354, a * 50 - 1)
                cgs.Add(CG(i))
            Next
            File.WriteAllBytes(Path.Combine(folder, "EventBG" & a & ".dk4"), Ls(cgs))
        Next
        For t As Integer = 2 To 25
            File.WriteAllBytes(Path.Combine(folder, "Sound", "Track" & t.ToString("00") & ".mp3"), Mp3(20 * t))
        Next
        Return Path.GetFullPath(Path.Combine(folder, "game.exe"))
    End Function

    ''' <summary>
    ''' 235 records of 名字, 教名 and 姓氏, three 16-byte zero-terminated Big5 fields each.
    ''' </summary>
    Private Sub Names(ByVal b() As Byte, ByVal add As Integer, ByVal first() As String, ByVal last() As String)
        For i As Integer = 0 To 234
            Dim fields() As String = {first(i Mod first.Length) & If(i < first.Length, "", CStr(i)), If(i Mod 3 = 1, "馮", ""), last(i Mod last.Length)}
            For j As Integer = 0 To 2
                Dim s() As Byte = Big5.GetBytes(fields(j))
                Array.Copy(s, 0, b, add + i * 48 + j * 16, s.Length)
            Next
        Next
    End Sub

    Private Sub PutUShort(ByVal b() As Byte, ByVal add As Integer, ByVal v As Integer)
        b(add) = CByte(v And 255)
        b(add + 1) = CByte(v >> 8)
    End Sub

    ''' <summary>
    ''' One EA item: a UShort length in 4-byte units, then the values (UShort, Integer or Byte())
    ''' little-endian, zero-padded to a multiple of 4.
    ''' </summary>
    Private Function Item(ByVal ParamArray v() As Object) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        w.Write(CUShort(0))
        For Each x As Object In v
            w.Write(x)
        Next
        While ms.Length Mod 4 > 0
            w.Write(CByte(0))
        End While
        ms.Position = 0
        w.Write(CUShort(ms.Length \ 4))
        Return ms.ToArray
    End Function

    Private Function Text(ByVal s As UShort, ByVal e As UShort, ByVal x As UShort, ByVal y As UShort, ByVal str As String) As Byte()
        Return Item(&H20US, s, e, x, y, 24US, 1US, 30US, 2US, 65535US, 0US, Big5.GetBytes(str))
    End Function

    ''' <summary>
    ''' An EA record: 45 41 00 01, total length / 4, 04 00, the three counts, their offsets.
    ''' </summary>
    Private Function EA(ByVal images As Byte()(), ByVal texts As Byte()(), ByVal music As Byte()()) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        w.Write(New Byte() {&H45, &H41, 0, 1, 0, 0, 4, 0})
        For Each l As Byte()() In {images, texts, music}
            w.Write(CUShort(l.Length))
        Next
        w.Write(New Byte(17) {})
        Dim i As Integer = 0
        For Each l As Byte()() In {images, texts, music}
            If l.Length > 0 Then
                Dim p As Integer = ms.Length
                ms.Position = 16 + 4 * i
                w.Write(p)
                ms.Position = p
                For Each b As Byte() In l
                    w.Write(b)
                Next
            End If
            i += 1
        Next
        ms.Position = 4
        w.Write(CUShort(ms.Length \ 4))
        Return ms.ToArray
    End Function

    Private Function Animations() As List(Of Byte())
        Dim r As New List(Of Byte())
        r.Add(EA({Item(1US, 65535US, 0US, &HFF336699), Item(2US, 65535US, 5US), Item(4US, 0US, 60US, 3, 0, 0, 600, 440),
                  Item(5US, 60US, 120US, 5, 0, 0, 32, 24, 10, 10, 330, 250), Item(14US, 120US, 180US)},
                 {Text(0, 90, 40, 400, "第一行" & vbLf & "第二行"), Text(90, 180, 60, 420, "艦隊出航")},
                 {Item(&H31US, 0US, 3US)}))
        r.Add(EA({Item(3US, 65535US, 60US), Item(7US, 0US, 50US, 0, 0, 32, 24, 0, 0, 300, 200, 32, 24, 32, 24, 300, 200, 300, 200),
                  Item(11US, 50US, 100US, 2US, 8US, 0, 0, 64, 48, 100, 100, 164, 148), Item(9US, 100US, 150US)},
                 {Text(65535, 65535, 0, 0, "無盡")},
                 {Item(&H31US, 65535US, 5US), Item(&H31US, 200US, 25US)}))
        r.Add(EA({Item(0US, 65535US, 0US), Item(13US, 0US, 40US, 1US, 1US, 16US, 120US), Item(2US, 65535US, 352US),
                  Item(12US, 40US, 80US, 3US, 4US, 4, 4, 36, 28, 0, 0, 320, 240), Item(6US, 80US, 120US, 9, 0, 0, 16, 16, 0, 0, 160, 160),
                  Item(3US, 65535US, 100US), Item(8US, 120US, 200US, 0, 0, 10, 10, 0, 0, 100, 100, 10, 10, 20, 20, 100, 100, 200, 200)},
                 {}, {}))
        r.Add(EA({Item(2US, 65535US, 10US)}, {Text(0, 300, 200, 220, "大海原")}, {Item(&H31US, 0US, 2US)}))
        For s As Integer = 0 To 6
            r.Add(EA({Item(2US, 65535US, CUShort(200 + s))}, {Text(0, 200, 100, 400, "完")}, {Item(&H31US, 0US, CUShort(10 + s))}))
        Next
        r.Add(Encoding.ASCII.GetBytes("NOT AN ANIMATION"))
        Return r
    End Function

    ''' <summary>
    ''' The frame pieces in the palette format of mBitmap.PbToBmp: left and top with their own
    ''' palette, right and bottom borrowing item 0's (count 0).
    ''' </summary>
    Private Function Frame() As List(Of Byte())
        Dim r As New List(Of Byte())
        For Each p As Integer() In {({16, 448, 4}), ({16, 448, 0}), ({640, 16, 2}), ({640, 16, 0})}
            Dim ms As New MemoryStream
            Dim w As New BinaryWriter(ms)
            w.Write(CUShort(0))
            w.Write(CUShort(p(2)))
            w.Write(p(0))
            w.Write(p(1))
            For c As Integer = 0 To p(2) - 1
                w.Write(New Byte() {CByte(60 * c), CByte(200 - 40 * c), CByte(30 + 50 * c)})
            Next
            For y As Integer = 0 To p(1) - 1
                For x As Integer = 0 To p(0) - 1
                    w.Write(CByte(((x \ 4) + (y \ 4)) Mod 2 + If(p(2) = 0, 2, 0)))
                Next
            Next
            r.Add(ms.ToArray)
        Next
        Return r
    End Function

    ''' <summary>
    ''' CG number i: a plain BMP of one colour, its size growing with i Mod 4.
    ''' </summary>
    Public Function CGColor(ByVal i As Integer) As Color
        Return Color.FromArgb(i And 255, 40 + (i >> 8) * 100, 255 - (i And 255))
    End Function

    Private Function CG(ByVal i As Integer) As Byte()
        Using bmp As New Bitmap(64 + 16 * (i Mod 4), 48 + 12 * (i Mod 4)), g As Graphics = Graphics.FromImage(bmp), ms As New MemoryStream
            g.Clear(CGColor(i))
            bmp.Save(ms, Imaging.ImageFormat.Bmp)
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>
    ''' Silence: MPEG-1 Layer III frames (128 kbit/s, 44.1 kHz, mono, 417 bytes) of zeros after
    ''' their header, 1152 samples each.
    ''' </summary>
    Private Function Mp3(ByVal frames As Integer) As Byte()
        Dim b(417 * frames - 1) As Byte
        For f As Integer = 0 To frames - 1
            Array.Copy(New Byte() {&HFF, &HFB, &H90, &HC0}, 0, b, 417 * f, 4)
        Next
        Return b
    End Function

    ''' <summary>
    ''' An Ls12 archive: "Ls12" and 12 spaces, the literal table, a 12-byte big-endian record per
    ''' entry (stored length, unpacked length, offset), 4 zero bytes, the data. Entries are packed
    ''' unless packing would not make them shorter.
    ''' </summary>
    Private Function Ls(ByVal entries As List(Of Byte())) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        w.Write(Encoding.ASCII.GetBytes("Ls12            "))
        w.Write(Dic)
        Dim packed As New List(Of Byte())
        Dim ptr As Integer = 276 + 12 * entries.Count
        For Each e As Byte() In entries
            Dim p() As Byte = Pack(e)
            If p.Length >= e.Length Then p = e
            packed.Add(p)
            For Each v As Integer In {p.Length, e.Length, ptr}
                w.Write(New Byte() {CByte(v >> 24), CByte((v >> 16) And 255), CByte((v >> 8) And 255), CByte(v And 255)})
            Next
            ptr += p.Length
        Next
        w.Write(0)
        For Each p As Byte() In packed
            w.Write(p)
        Next
        Return ms.ToArray
    End Function

    ''' <summary>
    ''' The bit stream cLs.LSdecoding reads: codes below 256 are literals (through the table), 256 +
    ''' distance starts a back-reference followed by the code of its length - 3.
    ''' </summary>
    Private Function Pack(ByVal data() As Byte) As Byte()
        Dim bits As New List(Of Boolean)
        Dim p As Integer = 0
        While p < data.Length
            Dim best As Integer = 0, dist As Integer = 0
            For d As Integer = 1 To Math.Min(p, 1024)
                Dim k As Integer = 0
                While p + k < data.Length AndAlso k < 1024 AndAlso data(p + k) = data(p - d + k)
                    k += 1
                End While
                If k > best Then best = k : dist = d
                If best = 1024 Then Exit For
            Next
            If best >= 3 Then
                Code(bits, 256 + dist)
                Code(bits, best - 3)
                p += best
            Else
                Code(bits, Inv(data(p)))
                p += 1
            End If
        End While
        Dim r((bits.Count + 7) \ 8 - 1) As Byte
        For i As Integer = 0 To bits.Count - 1
            If bits(i) Then r(i \ 8) = r(i \ 8) Or CByte(&H80 >> (i Mod 8))
        Next
        Return r
    End Function

    ''' <summary>
    ''' v in 2^n - 2 .. 2^(n+1) - 3 is n - 1 ones, a zero, then v - (2^n - 2) in n bits.
    ''' </summary>
    Private Sub Code(ByVal bits As List(Of Boolean), ByVal v As Integer)
        Dim n As Integer = 1
        While v > (2 << n) - 3
            n += 1
        End While
        For i As Integer = 1 To n - 1
            bits.Add(True)
        Next
        bits.Add(False)
        For i As Integer = n - 1 To 0 Step -1
            bits.Add((((v - ((1 << n) - 2)) >> i) And 1) = 1)
        Next
    End Sub

End Module
