Imports CalneNex

''' <summary>
''' Each UI test runs its body through UI.Run on the single form thread, starts the main form on a
''' fresh sample game, and ends with UI.Quit so the next test finds no shown form and the shared
''' globals cleared. The tests without forms set or read those globals directly.
''' </summary>
Public Class ViewTests

    <Fact>
    Sub ListsEveryAnimationAndRefreshes()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim lvw As ListViewEx = UI.Forms.frmLvw.lvw
                   Assert.Equal(12, lvw.Items.Count)
                   ' UI.Row joins every subitem with "|", so the optional trailing bar accepts a
                   ' row that has an empty eighth column as well as one without it. The second
                   ' column may hold any number.
                   Assert.Matches("^0\|\d+\|212\|5\|2\|1\|剧本动画\|?$", UI.Row(lvw.Items(0)))
                   Assert.Equal("开场动画", lvw.Items(3).SubItems(6).Text)
                   Assert.Equal("通关动画：拉斐尔·卡斯特", lvw.Items(4).SubItems(6).Text)
                   Assert.Equal("11|16|16|0|0|0|通关动画：阿尔·罗德", UI.Row(lvw.Items(11)))
                   ' Spoiling a cell and then refreshing shows that the button rebuilds the rows
                   ' from the game data, not from what the list already holds.
                   lvw.Items(4).SubItems(6).Text = "x"
                   UI.Forms.frmLvw.btn刷新.PerformClick()
                   ' The list is read again through the form after the refresh instead of through
                   ' the local variable.
                   Assert.Equal("通关动画：拉斐尔·卡斯特", UI.Forms.frmLvw.lvw.Items(4).SubItems(6).Text)
                   ' All three forms must be visible and have window handles, so that the later
                   ' screen reads have something to read.
                   For Each f As Form In {UI.Forms.frmLvw, UI.Forms.frmLvw动画, UI.Forms.frm动画}
                       Assert.True(f.Visible AndAlso f.IsHandleCreated, f.Name & " is not shown")
                   Next
                   ' UI.Quit disposes the main form and resets exe, tmpEA and the tmp图像, tmp文字 and
                   ' tmp音乐 records.
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub SelectingAnEntryListsItsItemsAndFillsTheEditors()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim f As frmLvw动画 = UI.Forms.frmLvw动画, ed As frm动画 = UI.Forms.frm动画
                   ' Before any click, the lists and editors are already filled from the first
                   ' entry.
                   Assert.Equal({"设定单色|-1|ff336699", "设定CGⅠ|-1|CG#5", "绘制单色|0~60|@{X=0,Y=0,Width=600,Height=440}",
                                 "绘制CGⅠ|60~120|{X=0,Y=0,Width=32,Height=24}", "绘制文字|120~180|"},
                                 (From i As ListViewItem In f.lvw0.Items Select UI.Row(i)).ToArray)
                   Assert.Equal("0~90|{X=40,Y=400}|24|第一行" & vbLf & "第二行", UI.Row(f.lvw1.Items(0)))
                   Assert.Equal("90~180|{X=60,Y=420}|24|舰队出航", UI.Row(f.lvw1.Items(1)))
                   Assert.Equal("0|港湾乐章1", UI.Row(f.lvw2.Items(0)))
                   Assert.Equal(1, ed.cbo.SelectedIndex)
                   Assert.Equal("ff336699", ed.btn单色.Text)

                   ' Selecting another entry in the main list refills lvw0, lvw1 and lvw2 at once.
                   UI.Forms.frmLvw.lvw.Items(1).Selected = True
                   Assert.Equal({"-1|黎明乐章3", "200|远洋乐章23"}, (From i As ListViewItem In f.lvw2.Items Select UI.Row(i)).ToArray)
                   Assert.Equal("-1|{X=0,Y=0}|24|无尽", UI.Row(f.lvw1.Items(0)))
                   ' The tab index chooses the editor panel: tab n shows pnl n and hides the
                   ' others.
                   f.tab.SelectedIndex = 1
                   Assert.True(ed.pnl1.Visible)
                   Assert.False(ed.pnl0.Visible)
                   Assert.Equal("无尽", ed.txt.Text)
                   Assert.Equal(24D, ed.num字号.Value)
                   f.tab.SelectedIndex = 2
                   Assert.True(ed.pnl2.Visible)
                   Assert.Equal(3, ed.cbo音乐.SelectedIndex)
                   ' The -1 in the music row's first column is the 16-bit value 0xFFFF, which the
                   ' time-axis editor shows unsigned as 65535.
                   Assert.Equal(65535D, ed.num时间轴.Value)
                   ' A record without texts leaves the 文字 panel empty, not showing the last record's.
                   UI.Forms.frmLvw.lvw.Items(2).Selected = True
                   f.tab.SelectedIndex = 1
                   Assert.Equal("", ed.txt.Text)
                   ' With no text record there is nothing to save, so the save button stays
                   ' disabled.
                   Assert.False(ed.btn保存_文字.Enabled)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub ShowsTheInputPictureAndTheFrame()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim f As frmLvw动画 = UI.Forms.frmLvw动画, ed As frm动画 = UI.Forms.frm动画
                   ' Selecting the 设定CGⅠ item (CG#5) loads an 80×60 input picture, and the main
                   ' form's label shows its size.
                   f.lvw0.Items(1).Selected = True
                   Dim img As Bitmap = ed.pic输入.Image
                   Assert.Equal(New Size(80, 60), img.Size)
                   Assert.Equal(SampleGame.CGColor(5).ToArgb, img.GetPixel(40, 30).ToArgb)
                   Assert.Equal("{Width=80, Height=60}", UI.Forms.frmMain.lbl.Text)
                   Dim frame As Bitmap = ed.pic输出.Image
                   ' These four pixels of the drawn frame are checked against fixed colours at its
                   ' corners and edges.
                   Assert.Equal(Color.FromArgb(0, 200, 30).ToArgb, frame.GetPixel(0, 0).ToArgb)
                   Assert.Equal(Color.FromArgb(60, 160, 80).ToArgb, frame.GetPixel(4, 16).ToArgb)
                   Assert.Equal(Color.FromArgb(120, 120, 130).ToArgb, frame.GetPixel(0, 464).ToArgb)
                   Assert.Equal(Color.FromArgb(180, 80, 180).ToArgb, frame.GetPixel(624, 20).ToArgb)

                   ' The third entry's third image item takes its input from CG 352.
                   UI.Forms.frmLvw.lvw.Items(2).Selected = True
                   f.lvw0.Items(2).Selected = True
                   Assert.Equal(SampleGame.CGColor(352).ToArgb, CType(ed.pic输入.Image, Bitmap).GetPixel(1, 1).ToArgb)

                   ' For the fourth entry, the output picture is left empty.
                   UI.Forms.frmLvw.lvw.Items(3).Selected = True
                   Assert.Null(ed.pic输出.Image)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub ToolStripEditorsKeepTheirSizeSoTheirValuesShowAndPlayTakesClicks()
        UI.Run(Sub()
                   UI.Start(UI.Game())
                   Dim f As frmLvw动画 = UI.Forms.frmLvw动画, ed As frm动画 = UI.Forms.frm动画
                   f.tab.SelectedIndex = 1
                   f.lvw1.Items(0).Selected = True
                   Assert.Equal(24D, ed.num字号.Value)
                   ' UI.Ink counts dark screen pixels in the box's text area, so zero would mean
                   ' the tool-strip editor is too narrow to show its value.
                   Assert.True(UI.Ink(ed.num字号.NumericUpDown) > 0, "字号 shows no number")
                   f.tab.SelectedIndex = 2
                   f.lvw2.Items(0).Selected = True
                   Assert.True(UI.Ink(ed.num时间轴.NumericUpDown) > 0, "时间轴 shows no number")
                   Dim mp As MediaPlayer = ed.mp.MediaPlayer
                   ' The centre of the play button is in MediaPlayer client coordinates;
                   ' GetChildAtPoint returns the button only if no other child covers it there.
                   Dim middle As New Point(mp.btnPlay.Left + mp.btnPlay.Width \ 2, mp.btnPlay.Top + mp.btnPlay.Height \ 2)
                   Assert.Same(mp.btnPlay, mp.GetChildAtPoint(middle))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub EndingsNameTheCustomSailorsWhenTheExeSaysSo()
        UI.Run(Sub()
                   ' UI.Game(True) writes a sample exe with custom names, which changes the name
                   ' in the ending's title.
                   UI.Start(UI.Game(True))
                   Assert.Equal("通关动画：自订·海员", UI.Forms.frmLvw.lvw.Items(4).SubItems(6).Text)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub DecoderReadsLiteralsAndBackReferencesUpToTheUnpackedLength()
        ' The cLs is built without a file and serves only as the dictionary source for the
        ' decoder.
        Dim ls As New cLs()
        ' Code 1 (01) is the literal dic(1) = A1; code 257 (11111110 00000011) a back-reference of
        ' distance 1, then code 2 (1000): length 5.
        Dim packed() As Byte = {&H7F, &H80, &HE0}
        Assert.Equal({&HA1, &HA1, &HA1, &HA1, &HA1, &HA1}, New cLs.LSdecoding(packed, ls, 6).decoding())
        ' The same input with an unpacked length of 3 stops in the middle of the back-reference,
        ' so the length bounds the output even when codes remain.
        Assert.Equal({&HA1, &HA1, &HA1}, New cLs.LSdecoding(packed, ls, 3).decoding())
        ' Codes 0 (00) and 1 (01), then distance 2 length 3: 00 A1 00 A1 00.
        Assert.Equal({&H0, &HA1, &H0, &HA1, &H0}, New cLs.LSdecoding({&H1F, &HE0, &H40}, ls, 5).decoding())
    End Sub

    <Fact>
    Sub PaletteImagesUseTheirOwnOrABorrowedPalette()
        Dim pb() As Byte = {0, 0, 2, 0, 3, 0, 0, 0, 2, 0, 0, 0, 10, 20, 30, 40, 50, 60, 0, 1, 0, 1, 1, 0}
        ' This array carries its own palette, and the result is a 3×2 bitmap.
        Using own As New Bitmap(New MemoryStream(mBitmap.PbToBmp(pb)))
            Assert.Equal(New Size(3, 2), own.Size)
            Assert.Equal(Color.FromArgb(40, 50, 60).ToArgb, own.GetPixel(1, 0).ToArgb)
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb, own.GetPixel(2, 1).ToArgb)
        End Using
        pb = {0, 0, 0, 0, 3, 0, 0, 0, 2, 0, 0, 0, 0, 1, 0, 1, 1, 0}
        ' This array has no palette of its own, so its pixels take colours from the palette passed
        ' in; here the pixel is the second colour.
        Using borrowed As New Bitmap(New MemoryStream(mBitmap.PbToBmp(pb, {Color.Red, Color.Blue})))
            Assert.Equal(Color.Blue.ToArgb, borrowed.GetPixel(0, 1).ToArgb)
        End Using
    End Sub

    <Fact>
    Sub ImageItemsGiveTheirRectanglesAndDescriptions()
        Dim pan As New cEA.图像(mArray.StrtoArray("0B 00 05 00 00 00 10 00 07 00 00 00 0A 00 00 00 14 00 00 00 6E 00 00 00 46 00 00 00 00 00 00 00 00 00 00 00 40 00 00 00 30 00 00 00"))
        Assert.Equal(New Rectangle(10, 20, 100, 50), pan.srcRect0)
        Assert.Equal(New Rectangle(0, 0, 64, 48), pan.dstRect0)
        Assert.Equal(7, pan.风格)
        Assert.Equal("{X=10,Y=20,Width=100,Height=50}", pan.描述)
        ' Four rectangles written in order become srcRect0, dstRect0, srcRect1 and dstRect1, and
        ' the description pairs the two sources with "=>".
        Dim two As New cEA.图像(mArray.ArrayCombine(mArray.StrtoArray("12 00 07 00 00 00 10 00"),
            mArray.RectangletoArray(7, New Rectangle(1, 2, 3, 4)), mArray.RectangletoArray(7, New Rectangle(5, 6, 7, 8)),
            mArray.RectangletoArray(7, New Rectangle(9, 10, 11, 12)), mArray.RectangletoArray(7, New Rectangle(13, 14, 15, 16))))
        Assert.Equal(New Rectangle(9, 10, 11, 12), two.srcRect1)
        Assert.Equal(New Rectangle(13, 14, 15, 16), two.dstRect1)
        Assert.Equal("{X=1,Y=2,Width=3,Height=4}=>{X=9,Y=10,Width=11,Height=12}", two.描述)
        Dim copy As New cEA.图像(mArray.StrtoArray("0B 00 0B 00 00 00 10 00 03 00 08 00 00 00 00 00 00 00 00 00 40 00 00 00 30 00 00 00 64 00 00 00 64 00 00 00 A4 00 00 00 94 00 00 00"))
        Assert.Equal(New Rectangle(100, 100, 64, 48), copy.dstRect0)
        ' This kind of item adds a direction and a pixel width to its description.
        Assert.Equal("{X=0,Y=0,Width=64,Height=48},方向=←,宽度(像素)=8", copy.描述)
        Assert.Equal("@{X=4,Y=4,Width=32,Height=24}", New cEA.图像(mArray.StrtoArray("07 00 04 00 00 00 10 00 00 00 00 00 04 00 00 00 04 00 00 00 24 00 00 00 1C 00 00 00")).描述)
        ' Other kinds of item describe themselves as "N/A" or "不详" instead of giving rectangles.
        Assert.Equal("N/A", New cEA.图像(mArray.StrtoArray("02 00 00 00 FF FF 00 00")).描述)
        Assert.Equal("不详", New cEA.图像(mArray.StrtoArray("02 00 09 00 00 00 10 00")).描述)
    End Sub

    <Fact>
    Sub StringsAreFoundAcrossTheStringFiles()
        Dim folder As String = Path.GetDirectoryName(UI.Game())
        ' exe and mesfile are the globals that m字符串 and mEA read, so the test sets them without
        ' starting any form.
        exe = New MemoryStreamEx(File.ReadAllBytes(Path.Combine(folder, "game.exe")))
        mesfile = New cLs(Path.Combine(folder, "mesfile.dk4"))
        ' String numbers below 4000 are in file 0, and 4000 starts file 1.
        Assert.Equal(0, m字符串.字符串所在文件(3999))
        Assert.Equal(1, m字符串.字符串所在文件(4000))
        Assert.Equal("讯息0", m字符串.字符串(0))
        Assert.Equal("讯息3999", m字符串.字符串(3999))
        Assert.Equal("海风乐章0", m字符串.字符串(4000))
        Assert.Equal("远洋乐章41", m字符串.字符串(4041))
        ' One past the last string, 4041, gives Nothing rather than throwing.
        Assert.Null(m字符串.字符串(4042))
        Assert.Equal("港湾乐章1", mEA.音轨名(3))
        ' Track names come from those same strings: track 3 is a name, and track 26 has none.
        Assert.Null(mEA.音轨名(26))
    End Sub

End Class
