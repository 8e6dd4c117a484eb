''' <summary>
''' Builds 640×480 screen bitmaps from three sources: frame pieces decoded from EvFrame through
''' mBitmap.PbToBmp, event CG images picked by a global index across eight EventBG archives, and
''' plain colour fills. The parameterless 边框 puts together a whole frame by calling the indexed
''' overload four times.
''' </summary>
Class cBitmap
    Public Shared Function 边框(ByVal i As Integer) As Bitmap
        ' Valid piece indices run from 0 to EvFrame.itemcount minus 1; any other index returns
        ' Nothing.
        If i < 0 OrElse i > EvFrame.itemcount - 1 Then Return Nothing
        Dim data() As Byte = mBitmap.PbToBmp(EvFrame, i)
        Return Image.FromStream(New IO.MemoryStream(data))
    End Function

    Public Shared Function 边框() As Bitmap
        Dim bmpFrame As New Bitmap(640, 480)
        Dim g As Graphics = Graphics.FromImage(bmpFrame)
        ' Pieces 0 and 1 are drawn at x 0 and x 624, from y 16; pieces 2 and 3 at y 0 and y 464.
        g.DrawImage(边框(0), 0, 16)
        g.DrawImage(边框(1), 624, 16)
        g.DrawImage(边框(2), 0, 0)
        g.DrawImage(边框(3), 0, 464)
        g.Dispose()
        Return bmpFrame
    End Function

    Public Shared Function CG(ByVal i As Integer) As Bitmap
        Dim data() As Byte = Nothing
        ' Each archive covers 50 indices, so i = 173 falls in 150 To 199 and reads EventBG4 item
        ' 23. An index that matches no case leaves data Nothing.
        Select Case i
            Case 0 To 49
                data = EventBG1.Item(i).解压后数据
            Case 50 To 99
                data = EventBG2.Item(i - 50).解压后数据
            Case 100 To 149
                data = EventBG3.Item(i - 100).解压后数据
            Case 150 To 199
                data = EventBG4.Item(i - 150).解压后数据
            Case 200 To 249
                data = EventBG5.Item(i - 200).解压后数据
            Case 250 To 299
                data = EventBG6.Item(i - 250).解压后数据
            Case 300 To 349
                data = EventBG7.Item(i - 300).解压后数据
            Case 350 To 350 + EventBG8.itemcount - 1
                data = EventBG8.Item(i - 350).解压后数据
        End Select
        If data Is Nothing Then Return Nothing
        Return Image.FromStream(New IO.MemoryStream(data))
    End Function

    Public Shared Function 单色(ByVal v As System.Drawing.Color) As Bitmap
        Dim bmpFrame As New Bitmap(640, 480)
        Dim g As Graphics = Graphics.FromImage(bmpFrame)
        Dim SolidBr As New SolidBrush(v)
        ' On a new Graphics the clip bounds span the whole bitmap, so the colour fills all 640×480
        ' pixels.
        g.FillRectangle(SolidBr, g.ClipBounds)
        SolidBr.Dispose()
        g.Dispose()
        Return bmpFrame
    End Function
End Class
