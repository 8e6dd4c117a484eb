Imports CalneNex

Public Class PlayerTests

    ''' <summary>
    ''' The player of the 音乐 tab with track (2..25) chosen, as a user picks it in cbo音乐.
    ''' </summary>
    Private Shared Function Player(ByVal track As Integer) As MediaPlayer
        UI.Start(UI.Game())
        ' Tab 2 is selected before the track; cbo音乐 index 0 is track 2, hence track - 2.
        UI.Forms.frmLvw动画.tab.SelectedIndex = 2
        UI.Forms.frm动画.cbo音乐.SelectedIndex = track - 2
        Return UI.Forms.frm动画.mp.MediaPlayer
    End Function

    <Fact>
    Sub ChoosingATrackShowsItsLength()
        UI.Run(Sub()
                   Dim mp As MediaPlayer = Player(25)
                   Assert.EndsWith("Track25.mp3", mp.Music)
                   ' Maximum is in milliseconds: 13061 ms shows as 00:00:13.061.
                   Assert.Equal(13061, mp.prg.Maximum)
                   Assert.Equal("00:00:13.061", mp.lbl.Text)
                   ' Index 0 is track 2, which lasts 1044 ms.
                   UI.Forms.frm动画.cbo音乐.SelectedIndex = 0
                   Assert.Equal("00:00:01.044", mp.lbl.Text)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub PlayPausesResumesAndStopRewinds()
        UI.Run(Sub()
                   Dim mp As MediaPlayer = Player(25)
                   mp.btnPlay.PerformClick()
                   Assert.Equal("playing", mp.Mode)
                   UI.Pump(600)
                   Dim played As Integer = mp.prg.Value
                   ' After 600 ms of pumping, the position only has to fall in a wide range, 300
                   ' to 1500 ms.
                   Assert.InRange(played, 300, 1500)
                   ' While playing, the label shows the position, which is past zero and under ten
                   ' seconds.
                   Assert.StartsWith("00:00:0", mp.lbl.Text)
                   Assert.NotEqual("00:00:00.000", mp.lbl.Text)
                   mp.btnPlay.PerformClick()
                   Assert.Equal("paused", mp.Mode)
                   Dim paused As Integer = mp.prg.Value
                   ' While paused, the position has not moved 400 ms later.
                   UI.Pump(400)
                   Assert.Equal(paused, mp.prg.Value)
                   mp.btnPlay.PerformClick()
                   Assert.Equal("playing", mp.Mode)
                   UI.Pump(400)
                   Assert.True(mp.prg.Value > paused)
                   ' Stop rewinds to 0, and the label shows the full length again.
                   mp.btnStop.PerformClick()
                   Assert.Equal("stopped", mp.Mode)
                   Assert.Equal(0, mp.prg.Value)
                   Assert.Equal("00:00:13.061", mp.lbl.Text)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub JumpsFiveSecondsOnlyWhilePlayingOrPaused()
        UI.Run(Sub()
                   Dim mp As MediaPlayer = Player(25)
                   ' While stopped, a forward jump does nothing.
                   mp.btnForward.PerformClick()
                   Assert.Equal(0, mp.prg.Value)
                   mp.btnPlay.PerformClick()
                   ' Play followed at once by pause gives a fixed position to jump from.
                   mp.btnPlay.PerformClick()
                   Dim at As Integer = mp.prg.Value
                   mp.btnForward.PerformClick()
                   ' While paused, one jump adds exactly 5000 ms and the player stays paused.
                   Assert.Equal(at + 5000, mp.prg.Value)
                   Assert.Equal("paused", mp.Mode)
                   mp.btnForward.PerformClick()
                   ' Two more jumps would reach at + 15000, past 13061, so the position is held at
                   ' the end.
                   mp.btnForward.PerformClick()
                   Assert.Equal(13061, mp.prg.Value)
                   mp.btnPlay.PerformClick()
                   ' One step back from 13061 gives 8061; the upper bound of 8261 allows for 200
                   ' ms of play.
                   mp.btnBackward.PerformClick()
                   Assert.Equal("playing", mp.Mode)
                   Assert.InRange(mp.prg.Value, 8061, 8261)
                   mp.btnBackward.PerformClick()
                   ' Two more steps back would go below zero, so the position stops at 0.
                   mp.btnBackward.PerformClick()
                   Assert.Equal(0, mp.prg.Value)
                   UI.Pump(300)
                   ' The player is still playing, so the position grows again from 0.
                   Assert.True(mp.prg.Value > 0)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub ReachingTheEndStopsAndRewinds()
        UI.Run(Sub()
                   Dim mp As MediaPlayer = Player(2)
                   mp.btnPlay.PerformClick()
                   ' Track 2 lasts 1044 ms, so 1600 ms of pumping runs past its end.
                   UI.Pump(1600)
                   Assert.Equal("stopped", mp.Mode)
                   Assert.Equal(0, mp.prg.Value)
                   Assert.Equal("00:00:01.044", mp.lbl.Text)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub NoMusicOrAnUnreadableTrackStopsAndShowsNoLength()
        UI.Run(Sub()
                   Dim mp As MediaPlayer = Player(25)
                   mp.btnPlay.PerformClick()
                   UI.Pump(300)
                   ' Clearing Music while playing stops the player and zeroes the label.
                   mp.Music = ""
                   UI.Pump(300)
                   Assert.Equal("stopped", mp.Mode)
                   Assert.Equal("00:00:00.000", mp.lbl.Text)
                   ' Track05.mp3 is deleted before index 3 (track 5) is chosen, so the track
                   ' cannot be read, giving Maximum 0 and a zero label.
                   File.Delete(Path.Combine(Path.GetDirectoryName(GamePath), "Sound", "Track05.mp3"))
                   UI.Forms.frm动画.cbo音乐.SelectedIndex = 3
                   Assert.Equal(0, mp.prg.Maximum)
                   Assert.Equal("00:00:00.000", mp.lbl.Text)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub TimesShowAsHoursToMillisecondsAndSeeksStayInRange()
        UI.Run(Sub()
                   Dim mp As MediaPlayer = Player(25)
                   ' Seek keeps its target inside 0..Maximum: -1 gives 0, and 20000 gives 13061.
                   mp.Seek(-1)
                   Assert.Equal(0, mp.prg.Value)
                   mp.Seek(20000)
                   Assert.Equal(13061, mp.prg.Value)
                   mp.Seek(12345)
                   Assert.Equal("00:00:12.345", mp.lbl.Text)
                   ' 3723456 ms = 1 h (3600000) + 2 min (120000) + 3 s (3000) + 456 ms, which
                   ' UpdateView shows as 01:02:03.456.
                   mp.prg.Maximum = 3723456
                   mp.UpdateView()
                   Assert.Equal("01:02:03.456", mp.lbl.Text)
                   UI.Quit()
               End Sub)
    End Sub

End Class
