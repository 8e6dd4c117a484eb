Imports CalneNex

Public Class StartTests

    <Fact>
    Sub LoadWritesTheDefaultConfigAndAsksForTheExe()
        UI.Run(Sub()
                   ' Quit comes first so the main form loads anew.
                   UI.Quit()
                   ' ini points to a new file in a scratch folder, so loading writes the default
                   ' config there.
                   ini = Path.Combine(UI.Scratch(), "config.ini")
                   Dim titles As New List(Of String)
                   ' Every form opened during the load is recorded by title and closed unanswered.
                   UI.Answer(Sub() UI.Forms.frmMain.Show(), Sub(f)
                                                                 titles.Add(f.Text)
                                                                 f.Close()
                                                             End Sub)
                   Assert.Equal("大4MOD动画编辑器", UI.Forms.frmMain.Text)
                   Assert.Contains("请指定大4MOD的exe文件...", titles)
                   ' The prompt was closed, so no path is stored.
                   Assert.Equal("", getinistring("PATH", "LORNENEX"))
                   ' With the lines joined by |, the file holds two sections whose three keys are
                   ' all empty.
                   Assert.Equal("[PATH]|LORNENEX=|[CONFIG]|LASTVIEW=|WINDOWSTATE=|", File.ReadAllText(ini).Replace(vbCrLf, "|"))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub IniValuesReadBackAsWritten()
        ini = Path.Combine(UI.Scratch(), "config.ini")
        writeinistring("PATH", "LORNENEX", "/游戏/大航海/game.exe")
        writeinistring("CONFIG", "LASTVIEW", "动画")
        writeinistring("CONFIG", "WINDOWSTATE", "2")
        ' Writing LASTVIEW again replaces its value rather than adding a line, so three key lines
        ' remain.
        writeinistring("CONFIG", "LASTVIEW", "扩展")
        Assert.Equal("/游戏/大航海/game.exe", getinistring("PATH", "LORNENEX"))
        Assert.Equal("扩展", getinistring("CONFIG", "LASTVIEW"))
        Assert.Equal(2, getiniint("CONFIG", "WINDOWSTATE"))
        ' A missing key reads as an empty string, and a missing section read as an integer gives
        ' -1.
        Assert.Equal("", getinistring("CONFIG", "MISSING"))
        Assert.Equal(-1, getiniint("NOSECTION", "WINDOWSTATE"))
        Assert.Equal(3, File.ReadAllLines(ini).Count(Function(l) l.Contains("=")))
    End Sub

    <Fact>
    Sub ImageTypesFollowTheTypeList()
        Assert.Equal("设定单色", mEA.类型(cEA.类型.单色))
        Assert.Equal("绘制单色", mEA.类型(cEA.类型.Y轴移动))
        Assert.Equal("不详Ⅱ", mEA.类型(cEA.类型.放大Ⅱ))
        Assert.Equal("绘制文字", mEA.类型(cEA.类型.继续动作))
        Dim cg As New cEA.图像(mArray.StrtoArray("04 00 0D 00 00 00 28 00 01 00 01 00 10 00 78 00"))
        ' Both sides go through CInt, so the parsed type is compared by number.
        Assert.Equal(CInt(cEA.类型.复制Ⅲ), CInt(cg.类型))
        Assert.Equal("CG#120,方向=↓,宽度(像素)=16", cg.描述)
    End Sub

    <Fact>
    Sub TextStylesAndSailorNamesComeFromTheExe()
        Dim folder As String = Path.GetDirectoryName(UI.Game(True))
        exe = New MemoryStreamEx(File.ReadAllBytes(Path.Combine(folder, "game.exe")))
        npc = New MemoryStreamEx(File.ReadAllBytes(Path.Combine(folder, "Name.dk4")))
        ' exe and npc are set before c扩展 is built and before any lookup below.
        i扩展 = New c扩展
        Assert.Equal(1, mEA.文字风格类型(1))
        Assert.Equal(0, mEA.文字风格类型(5))
        Assert.Equal(4, mEA.文字风格类型(22))
        Assert.Equal("幕布", mEA.文字风格(2))
        ' Both name lists are read before 海员 is asked for any name.
        c海员名.ReadAll()
        c海员名_自定义.ReadAll()
        Assert.Equal("自订·海员", m海员.海员(0, 1))
        ' With a zero written at &H109FE7, the same lookup returns a different name.
        exe.WriteByte(&H109FE7, 0)
        Assert.Equal("拉斐尔·卡斯特", m海员.海员(0, 1))
        Assert.Equal("丽璐·冯·诺斯", m海员.海员(1, 2))
        Assert.Equal("艾尔尼10·冯·巴尔", m海员.海员(10, 2))
    End Sub

End Class
