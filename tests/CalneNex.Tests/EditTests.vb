Imports CalneNex

Public Class EditTests

    Private Shared ReadOnly Big5 As Text.Encoding = Text.Encoding.GetEncoding("big5")

    ''' <summary>
    ''' Renders the item's Tag bytes as space-separated hex pairs, such as "02 00 05 00", so an item
    ''' can be compared with an expected byte string.
    ''' </summary>
    Private Shared Function Hex(ByVal itm As ListViewItem) As String
        Return mArray.ArraytoStr(itm.Tag)
    End Function

    <Fact>
    Sub ImageItemsSaveTheBytesOfEachType()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim ed As frm动画 = UI.Forms.frm动画, itm As ListViewItem = UI.Forms.frmLvw动画.lvw0.Items(0)
                   ' Selects one type, fills every editor field with the same fixed values, saves,
                   ' and returns any message text followed by the hex of item 0; each save also
                   ' checks that the item's text is the name mEA.类型 gives for Tag byte 2, the type
                   ' code.
                   Dim save = Function(type As Integer) As String
                                  ed.cbo.SelectedIndex = type
                                  ed.txt时间轴_图像.时间轴 = New cEA.时间轴(10, 20)
                                  ed.cbo风格.SelectedIndex = 3
                                  ed.cboCGⅠ.SelectedIndex = 7
                                  ed.cboCGⅡ.SelectedIndex = 9
                                  ed.txt矩形.dstRect = New Rectangle(1, 2, 30, 40)
                                  ed.txt矩形Ⅰ.srcRect = New Rectangle(1, 2, 3, 4)
                                  ed.txt矩形Ⅰ.dstRect = New Rectangle(5, 6, 70, 80)
                                  ed.txt矩形Ⅱ.srcRect = New Rectangle(2, 3, 4, 5)
                                  ed.txt矩形Ⅱ.dstRect = New Rectangle(6, 7, 80, 90)
                                  ed.cbo方向Ⅰ.SelectedIndex = 2
                                  ed.cbo方向Ⅱ.SelectedIndex = 5
                                  ed.num宽度.Value = 12
                                  Dim said As String = UI.Answer(Sub() ed.btn保存_图像.PerformClick())
                                  Assert.Equal(mEA.类型(itm.Tag(2)), itm.Text)
                                  Return said & Hex(itm)
                              End Function
                   ' Types 5, 6, 11 and 12 write txt矩形Ⅰ as left, top, right, bottom: srcRect
                   ' (1,2,3,4) gives 1, 2, 4, 6 and dstRect (5,6,70,80) gives 5, 6, 75 (4B), 86
                   ' (56).
                   Const LTRB As String = " 01 00 00 00 02 00 00 00 04 00 00 00 06 00 00 00 05 00 00 00 06 00 00 00 4B 00 00 00 56 00 00 00"
                   ' Types 7 and 8 write both txt矩形Ⅰ and txt矩形Ⅱ as x, y, width, height, so 70 and
                   ' 80 appear as 46 and 50.
                   Const XYWH As String = " 01 00 00 00 02 00 00 00 03 00 00 00 04 00 00 00 05 00 00 00 06 00 00 00 46 00 00 00 50 00 00 00" &
                                          " 02 00 00 00 03 00 00 00 04 00 00 00 05 00 00 00 06 00 00 00 07 00 00 00 50 00 00 00 5A 00 00 00"
                   ' Types 0 to 3 write FF FF in place of the 10~20 timeline, and the first UShort
                   ' counts the record in 4-byte units: 02 means 8 bytes.
                   Assert.Equal("02 00 00 00 FF FF 00 00", save(0))
                   ed.cbo.SelectedIndex = cEA.类型.单色
                   ' Color.FromArgb(1, 2, 3) has alpha 255, so the button shows the ARGB value
                   ' ff010203.
                   UI.Answer(Sub() ed.btn单色.PerformClick(), UI.Pick(Color.FromArgb(1, 2, 3)))
                   Assert.Equal("ff010203", ed.btn单色.Text)
                   ' The colour is stored as the little-endian Integer FF010203, so its bytes run
                   ' 03 02 01 FF and the record grows to 3 units, or 12 bytes.
                   Assert.Equal("03 00 01 00 FF FF 00 00 03 02 01 FF", save(1))
                   Assert.Equal("ff010203", itm.SubItems(2).Text)
                   ' Type 2 stores the cboCGⅠ index 7, and type 3 below stores the cboCGⅡ index 9.
                   Assert.Equal("02 00 02 00 FF FF 07 00", save(2))
                   Assert.Equal("02 00 03 00 FF FF 09 00", save(3))
                   ' Seven units hold the 8-byte header, style 3 from cbo风格 and txt矩形.dstRect
                   ' (1,2,30,40) as left 1, top 2, right 31 (1F) and bottom 42 (2A).
                   Assert.Equal("07 00 04 00 0A 00 14 00 03 00 00 00 01 00 00 00 02 00 00 00 1F 00 00 00 2A 00 00 00", save(4))
                   ' Eleven units are 44 bytes: the 8-byte header, the 4-byte style and the 32
                   ' LTRB bytes.
                   Assert.Equal("0B 00 05 00 0A 00 14 00 03 00 00 00" & LTRB, save(5))
                   Assert.Equal("0B 00 06 00 0A 00 14 00 03 00 00 00" & LTRB, save(6))
                   ' Eighteen units are 72 bytes: the header and two rectangles of 32 bytes each.
                   Assert.Equal("12 00 07 00 0A 00 14 00" & XYWH, save(7))
                   Assert.Equal("12 00 08 00 0A 00 14 00" & XYWH, save(8))
                   ' Before the rectangles, 02 00 is the cbo方向Ⅰ index and 0C 00 is num宽度 12; the
                   ' cbo方向Ⅱ index 5 does not appear.
                   Assert.Equal("0B 00 0B 00 0A 00 14 00 02 00 0C 00" & LTRB, save(11))
                   Assert.Equal("0B 00 0C 00 0A 00 14 00 02 00 0C 00" & LTRB, save(12))
                   ' The 0C 00 and 07 00 here equal the width 12 and the cboCGⅠ index 7 set above.
                   Assert.Equal("04 00 0D 00 0A 00 14 00 01 00 01 00 0C 00 07 00", save(13))
                   Assert.Equal("02 00 0E 00 0A 00 14 00", save(14))
                   ' For type 9 a message is returned and the bytes from the type 14 save stay in
                   ' the item, so the next line sees the type 14 name.
                   Assert.Equal("暂不支持该类型！" & vbLf & "02 00 0E 00 0A 00 14 00", save(9))
                   Assert.Equal("绘制文字", itm.Text)
                   ed.cbo.SelectedIndex = 4
                   ' Refreshing reloads the editor from the item, so the combo returns from index
                   ' 4 to the item's type, 14.
                   ed.btn刷新_图像.PerformClick()
                   Assert.Equal(14, ed.cbo.SelectedIndex)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub TextItemsSaveBig5TextPaddedToFour()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim ed As frm动画 = UI.Forms.frm动画, f As frmLvw动画 = UI.Forms.frmLvw动画
                   f.tab.SelectedIndex = 1
                   ed.txt时间轴_文字.时间轴 = New cEA.时间轴(5, 65)
                   ed.txt坐标.坐标 = New Point(7, 8)
                   ed.num字号.Value = 30
                   ed.txt淡入.风格 = New cEA.风格(3, 40)
                   ed.txt淡出.风格 = New cEA.风格(21, 500)
                   ed.txt.Text = "第一行" & vbCrLf & "海风"
                   ed.btn保存_文字.PerformClick()
                   ' In Big5 each of the five characters takes two bytes and the line feed takes
                   ' one: 5 × 2 + 1 = 11.
                   Dim text() As Byte = Big5.GetBytes("第一行" & vbLf & "海風")
                   Assert.Equal(11, text.Length)
                   ' Nine units are 36 bytes: 24 bytes of fields (position 7,8, size 30, fade-in
                   ' 3/40, fade-out 21/500, then a zero UShort), 11 text bytes and one zero that
                   ' ends the text and fills the last unit.
                   Assert.Equal("09 00 20 00 05 00 41 00 07 00 08 00 1E 00 03 00 28 00 15 00 F4 01 00 00 " & mArray.ArraytoStr(text) & " 00", Hex(f.lvw1.Items(0)))
                   ' The row shows 风 in simplified form again even though 風 was saved, and the
                   ' line break is vbLf.
                   Assert.Equal("5~65|{X=7,Y=8}|30|第一行" & vbLf & "海风", UI.Row(f.lvw1.Items(0)))
                   Assert.Equal("第一行" & vbCrLf & "海风", ed.txt.Text)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub MusicItemsSaveTimeAndTrack()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim ed As frm动画 = UI.Forms.frm动画, f As frmLvw动画 = UI.Forms.frmLvw动画
                   f.tab.SelectedIndex = 2
                   ed.num时间轴.Value = 300
                   ed.cbo音乐.SelectedIndex = 4
                   ed.btn保存_音乐.PerformClick()
                   ' Time 300 is 2C 01, and combo index 4 is stored as 06 while the row shows the
                   ' name of track 4.
                   Assert.Equal("02 00 31 00 2C 01 06 00", Hex(f.lvw2.Items(0)))
                   Assert.Equal("300|归航乐章4", UI.Row(f.lvw2.Items(0)))
                   ' Typed digit by digit, 12345 is taken as typed, though 1234 shows as 1,234 on the way.
                   Dim box As TextBox = ed.num时间轴.NumericUpDown.Controls(1)
                   box.SelectAll()
                   For Each key As String In {"1", "2", "3", "4", "5"}
                       ' Each assignment replaces the selection, as a keystroke would.
                       box.SelectedText = key
                   Next
                   ed.btn保存_音乐.PerformClick()
                   Assert.Equal("12345|归航乐章4", UI.Row(f.lvw2.Items(0)))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub ItemListsAddInsertDeleteCopyPasteAndSaveTheRecord()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim f As frmLvw动画 = UI.Forms.frmLvw动画, entry As ListViewItem = UI.Forms.frmLvw.lvw.Items(0)
                   ' Saving before any edit reports that nothing changed.
                   Assert.Equal("未发现任何改动！" & vbLf, UI.Answer(Sub() f.btn保存.PerformClick()))
                   ' Adding places a blank item right after the selection, at index 1.
                   f.btn添加.PerformButtonClick()
                   Assert.Equal(1, f.lvw0.SelectedIndices(0))
                   Assert.Equal("N/A|-1|N/A", UI.Row(f.lvw0.Items(1)))
                   f.mnu插入.PerformClick()
                   Assert.Equal(1, f.lvw0.SelectedIndices(0))
                   ' Record 0 holds five image items, and with the add and the insert there are
                   ' seven.
                   Assert.Equal(7, f.lvw0.Items.Count)
                   f.btn删除.PerformClick()
                   f.btn删除.PerformClick()
                   ' The two deletes remove the two blank items, and the selection falls on the
                   ' original item 1, CG 5.
                   Assert.Equal("设定CGⅠ|-1|CG#5", UI.Row(f.lvw0.SelectedItems(0)))
                   f.btn复制.PerformClick()
                   f.lvw0.Items(4).Selected = True
                   f.btn粘贴.PerformClick()
                   ' Item 4 now holds the copied bytes of item 1.
                   Assert.Equal("02 00 02 00 FF FF 05 00", Hex(f.lvw0.Items(4)))
                   f.tab.SelectedIndex = 2
                   f.btn添加.PerformButtonClick()
                   Assert.Equal("0|海风乐章0", UI.Row(f.lvw2.Items(1)))
                   f.tab.SelectedIndex = 1
                   f.lvw1.Items(0).Selected = True
                   f.btn删除.PerformClick()
                   Assert.Equal("Item0保存完毕！" & vbLf, UI.Answer(Sub() f.btn保存.PerformClick()))
                   Dim saved As New cEA(entry.Tag)
                   ' Five image items remain after the paste, so pasting replaced item 4 rather
                   ' than adding one; one text item is left after the delete, and music grew from
                   ' one item to two.
                   Assert.Equal({5US, 1US, 2US}, saved.itemcount.Take(3).ToArray)
                   Assert.Equal("0|" & CType(entry.Tag, Byte()).Length & "|" & CType(entry.Tag, Byte()).Length & "|5|1|2|剧本动画", UI.Row(entry))
                   ' A second save right after the first finds no changes.
                   Assert.Equal("未发现任何改动！" & vbLf, UI.Answer(Sub() f.btn保存.PerformClick()))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub AnimationListEditsAndSavesEvaDk4()
        UI.Run(Sub()
                   Dim exePath As String = UI.Game()
                   UI.Start(exePath)
                   Dim f As frmLvw = UI.Forms.frmLvw
                   Dim eva As String = Path.Combine(Path.GetDirectoryName(exePath), "EVA.dk4")
                   Dim before() As Byte = File.ReadAllBytes(eva)
                   Assert.Equal("未发现EVA.dk4有任何改动！" & vbLf, UI.Answer(Sub() f.btn保存.PerformClick()))
                   f.btn添加.PerformButtonClick()
                   ' An empty record is 32 bytes: 8 header bytes, three UShort counts and 18 zero
                   ' bytes for the offsets, as SampleGame.EA builds it.
                   Assert.Equal("1|32|32|0|0|0|剧本动画", UI.Row(f.lvw.Items(1)))
                   ' The exe marks animation 3 as the opening; the label stays at index 3 after
                   ' the add, while the list is renumbered by position.
                   Assert.Equal("开场动画", f.lvw.Items(3).SubItems(6).Text)
                   Assert.Equal("2", f.lvw.Items(2).Text)
                   Assert.Equal("12", f.lvw.Items(12).Text)
                   f.mnu插入.PerformClick()
                   Assert.Equal(14, f.lvw.Items.Count)
                   ' Ending animations start at index 4, and that entry is named after sailor 0,
                   ' whose 拉斐爾 and 卡斯特 show in simplified form.
                   Assert.Equal("通关动画：拉斐尔·卡斯特", f.lvw.Items(4).SubItems(6).Text)
                   Assert.Equal("5", f.lvw.Items(5).Text)
                   f.btn删除.PerformClick()
                   f.btn删除.PerformClick()
                   ' After both deletes, item 1 is again the second sample record: 134 stored
                   ' bytes, 208 unpacked, with 4, 1 and 2 items.
                   Assert.Equal("1|134|208|4|1|2|剧本动画", UI.Row(f.lvw.SelectedItems(0)))
                   f.lvw.Items(0).Selected = True
                   f.btn复制.PerformClick()
                   f.lvw.Items(2).Selected = True
                   f.btn粘贴.PerformClick()
                   ' The paste keeps index 2 but replaces the data with record 0's, whose counts
                   ' are 5, 2 and 1.
                   Assert.Equal("2|162|212|5|2|1|剧本动画", UI.Row(f.lvw.Items(2)))
                   ' The rows are captured before saving, so the list shown after saving can be
                   ' compared with them.
                   Dim rows = (From i As ListViewItem In f.lvw.Items Select UI.Row(i)).ToArray
                   Assert.Equal("EVA.dk4保存完毕！" & vbLf, UI.Answer(Sub() f.btn保存.PerformClick()))
                   Assert.NotEqual(before, File.ReadAllBytes(eva))
                   Assert.Equal(rows, (From i As ListViewItem In UI.Forms.frmLvw.lvw.Items Select UI.Row(i)).ToArray)
                   Assert.Equal(UI.Forms.frmLvw.lvw.Items(0).Name, "0")
                   UI.Forms.frmLvw.lvw.Items(2).Selected = True
                   ' Selecting entry 2 loads its image items, whose first is record 0's single
                   ' colour FF336699, which confirms the pasted data.
                   Assert.Equal("设定单色|-1|ff336699", UI.Row(UI.Forms.frmLvw动画.lvw0.Items(0)))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub EntriesExportAndImport()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim f As frmLvw = UI.Forms.frmLvw, dir As String = UI.Scratch()
                   Assert.Equal("全部导出完毕！" & vbLf, UI.Answer(Sub() f.btn导出.PerformButtonClick(), UI.Pick(dir)))
                   ' Exporting everything writes one file per entry, named by its index: 12
                   ' entries make 12 .dat files.
                   Assert.Equal(12, Directory.GetFiles(dir, "*.dat").Length)
                   Assert.Equal(EVA.Item(3).解压后数据, File.ReadAllBytes(Path.Combine(dir, "3.dat")))
                   ' Entry 11 is not an animation, and it is still exported as its raw text.
                   Assert.Equal("NOT AN ANIMATION", File.ReadAllText(Path.Combine(dir, "11.dat")))
                   f.lvw.Items(1).Selected = True
                   Dim one As String = Path.Combine(dir, "one", "1.dat")
                   Directory.CreateDirectory(Path.GetDirectoryName(one))
                   Assert.Equal("当前项导出完毕！" & vbLf, UI.Answer(Sub() f.mnu导出当前项.PerformClick(), UI.Pick(one)))
                   Assert.Equal(EVA.Item(1).解压后数据, File.ReadAllBytes(one))
                   Assert.Equal("动画格式导入完毕！" & vbLf, UI.Answer(Sub() f.btn导入.PerformClick(), UI.Pick(Path.Combine(dir, "3.dat"))))
                   ' Importing 3.dat replaces entry 1 with an 80-byte record holding one image,
                   ' one text and one music item.
                   Assert.Equal("1|80|80|1|1|1|剧本动画", UI.Row(f.lvw.Items(1)))
                   Assert.Equal("设定CGⅠ|-1|CG#10", UI.Row(UI.Forms.frmLvw动画.lvw0.Items(0)))
                   ' The non-animation file is rejected, and entry 1 is left as it was.
                   Assert.Equal("格式不对！" & vbLf, UI.Answer(Sub() f.btn导入.PerformClick(), UI.Pick(Path.Combine(dir, "11.dat"))))
                   Assert.Equal("1|80|80|1|1|1|剧本动画", UI.Row(f.lvw.Items(1)))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub ArraysConvertByTypeGroup()
        Assert.Equal({&H1A, &H2B, 0}, mArray.StrtoArray("1A 2B 00"))
        Assert.Equal({1, 2, 3}, CType(mArray.ArrayCombine({1}, {2, 3}), Byte()))
        Dim r As New Rectangle(10, 20, 30, 40)
        ' Types 4 and 12 give left, top, right, bottom: (10,20,30,40) becomes 10, 20, 40 (28), 60
        ' (3C).
        Assert.Equal("0A 00 00 00 14 00 00 00 28 00 00 00 3C 00 00 00", mArray.ArraytoStr(mArray.RectangletoArray(4, r)))
        Assert.Equal("0A 00 00 00 14 00 00 00 28 00 00 00 3C 00 00 00", mArray.ArraytoStr(mArray.RectangletoArray(12, r)))
        ' Type 8 gives x, y, width, height unchanged.
        Assert.Equal("0A 00 00 00 14 00 00 00 1E 00 00 00 28 00 00 00", mArray.ArraytoStr(mArray.RectangletoArray(8, r)))
        ' Type 13 has no rectangle layout, so Nothing is returned.
        Assert.Null(mArray.RectangletoArray(13, r))
        Assert.Throws(Of FormatException)(Function() mArray.StrtoArray("1A ZZ"))
    End Sub

    <Fact>
    Sub TextEncodesAsTraditionalBig5AndReadsBackSimplified()
        Dim b() As Byte = mChar.编码("海风")
        ' 编码 writes 风 in traditional form in Big5 and appends a zero terminator: 4 + 1 = 5 bytes.
        Assert.Equal(Big5.GetBytes("海風" & ControlChars.NullChar), b)
        ' The length excludes the terminator: two characters of two bytes each.
        Assert.Equal(4, mChar.编码长度("海风"))
        Assert.Equal(8, mChar.编码("海风", 8).Length)
        Assert.Equal("海风", mChar.汉字(mChar.编码("海风", 8), 0, 8))
        ' A 2-byte field holds only the first character, and it reads back without error.
        Assert.Equal("海", mChar.汉字(mChar.编码("海风", 2), 0, 2))
        Assert.Equal({0}, mChar.编码(""))
    End Sub

    <Fact>
    Sub TimelinesAndStylesShowAndWriteTheirValues()
        exe = New MemoryStreamEx(File.ReadAllBytes(UI.Game()))
        i扩展 = New c扩展
        Assert.Equal("1~2", New cEA.时间轴(1, 2).ToString)
        ' A start of 65535 makes the whole timeline show as -1.
        Assert.Equal("-1", New cEA.时间轴(65535, 2).ToString)
        Assert.Equal({1, 0, 255, 255}, New cEA.时间轴(1, 65535).GetBytes)
        Assert.Equal("Style=粒子,Duration=30", New cEA.风格(1, 30).ToString)
        Assert.Equal("Style=粒子,Duration=-1", New cEA.风格(3, 65535).ToString)
        Assert.Equal("Style=N/A", New cEA.风格(4, 30).ToString)
        Assert.Equal({2, 0, 30, 0}, New cEA.风格(2, 30).GetBytes)
        ' 65536 does not fit in a UShort, so GetBytes throws.
        Assert.Throws(Of OverflowException)(Function() New cEA.风格(65536, 1).GetBytes)
    End Sub

    <Fact>
    Sub ComboValuesFollowIndexOrItemNumber()
        UI.Run(Sub()
                   Dim c As New ComboBoxEx
                   c.Items.AddRange({"N/A", "1-甲", "12-乙"})
                   c.Value = 2
                   Assert.Equal(2, c.Value)
                   c.Value = 7
                   ' Without NA, Value is the item index, and an index past the end gives -1.
                   Assert.Equal(-1, c.Value)
                   c.NA = True
                   ' With NA, Value is the number before the dash in an item's text, so 12 selects
                   ' "12-乙", and a number with no item falls back to N/A and -1.
                   c.Value = 12
                   Assert.Equal("12-乙", c.Text)
                   Assert.Equal(12, c.Value)
                   c.Value = 5
                   Assert.Equal("N/A", c.Text)
                   Assert.Equal(-1, c.Value)
               End Sub)
    End Sub

    <Fact>
    Sub ImageSourcesLookBackPerType()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim f As frmLvw动画 = UI.Forms.frmLvw动画
                   f.lvw0.Items.Clear()
                   ' Nine items whose Tag byte 2 holds these types, at indices 0 to 8, give
                   ' GetImageSrc a fixed list to search.
                   For Each t As Integer In {2, 1, 3, 5, 4, 8, 12, 13, 9}
                       f.lvw0.Items.Add(New ListViewItem({"", "", ""}) With {.Tag = New Byte() {2, 0, CByte(t), 0, 0, 0, 0, 0}})
                   Next
                   Assert.Equal(0, f.GetImageSrc(5, 3))
                   Assert.Equal(2, f.GetImageSrc(6, 3))
                   Assert.Equal(1, f.GetImageSrc(4, 4))
                   Assert.Equal(2, f.GetImageSrc(8, 5))
                   Assert.Equal(0, f.GetImageSrc(7, 5))
                   Assert.Equal(2, f.GetImageSrc(12, 6))
                   Assert.Equal(-1, f.GetImageSrc(11, 0))
                   Assert.Equal(7, f.GetImageSrc(13, 7))
                   Assert.Equal(1, f.GetImageSrc(1, 1))
                   Assert.Equal(-1, f.GetImageSrc(9, 8))
                   Assert.Equal(-1, f.GetImageSrc(0, 4))
                   ' An index of -1 gives -1.
                   Assert.Equal(-1, f.GetImageSrc(2, -1))
                   UI.Quit()
               End Sub)
    End Sub

End Class
