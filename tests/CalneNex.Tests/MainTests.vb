Imports System.Reflection
Imports CalneNex

Public Class MainTests

    <Fact>
    Sub ExtensionViewShowsAndWritesTheAnimationNumbers()
        UI.Run(Sub()
                   Dim m As frmMain = UI.Start(UI.Game(), "扩展")
                   Dim f As frm扩展 = UI.Forms.frm扩展
                   ' The start view is 扩展, so its form must be visible and have a window handle,
                   ' and the 刷新 and 保存 buttons show; after switching to 动画 they hide again.
                   Assert.True(f.Visible AndAlso f.IsHandleCreated, "shown")
                   Assert.True(m.btn刷新.Visible AndAlso m.btn保存.Visible, "buttons")
                   ' The three boxes start at 3, 2 and 4; the first matches the byte later read
                   ' back at &HB2474.
                   Assert.Equal({3D, 2D, 4D}, {f.num开场动画编号.Value, f.num剧本动画最大编号.Value, f.num通关动画起始编号.Value})
                   ' UI.Ink checks that something is drawn in the box, so the value is seen on
                   ' screen and not only set.
                   Assert.True(UI.Ink(f.num开场动画编号) > 0, "the number is not seen")
                   ' Focus moves to a throwaway TextBox and the queue is pumped, so the number box
                   ' has surely lost focus before its Value is set from code.
                   Dim elsewhere As New TextBox
                   m.Controls.Add(elsewhere)
                   elsewhere.Focus()
                   UI.Pump()
                   Assert.False(f.num开场动画编号.Focused)
                   ' Unfocused, setting 6 still moves 通关动画起始编号 to one more (7), yet the exe byte
                   ' stays 3: a change from code without focus is not written to the buffer.
                   f.num开场动画编号.Value = 6
                   Assert.Equal(7D, f.num通关动画起始编号.Value)
                   Assert.Equal(3, exe.ReadSByte(&HB2474))
                   ' Mono's arrows, pressed and released at the up arrow, focus the box as on Windows.
                   Dim arrows As Control = f.num开场动画编号.Controls(0)
                   ' X is half the arrows' width and Y is 2, a point near their top edge.
                   Dim up As New MouseEventArgs(MouseButtons.Left, 1, arrows.Width \ 2, 2, 0)
                   For Each handler As String In {"OnMouseDown", "OnMouseUp"}
                       ' OnMouseDown and OnMouseUp are protected members of Control, so reflection
                       ' calls them on the arrows child with the same arguments, making one click.
                       GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(arrows, {up})
                   Next
                   ' One up step moves 6 to 7, and now the box has focus, so 7 is written at
                   ' &HB2474 and 8, one more, at &H5FED4.
                   Assert.Equal({7, 8}, {exe.ReadSByte(&HB2474), exe.ReadSByte(&H5FED4)})
                   f.num开场动画编号.Focus()
                   Assert.True(f.num开场动画编号.Focused, "focused")
                   ' Once focused, a change from code is written too: 5 and 6.
                   f.num开场动画编号.Value = 5
                   Assert.Equal({5, 6}, {exe.ReadSByte(&HB2474), exe.ReadSByte(&H5FED4)})
                   ' Cleared and typed digit by digit, 12 is taken as typed.
                   Dim box As TextBox = f.num开场动画编号.Controls(1)
                   ' SelectAll and then an empty SelectedText clear the box; the next two
                   ' assignments insert 1 and then 2 at the caret, so the box passes through empty
                   ' and 1 before it reads 12.
                   box.SelectAll()
                   For Each key As String In {"", "1", "2"}
                       box.SelectedText = key
                   Next
                   ' 13 at &H5FED4 keeps the one-more rule for the typed number.
                   Assert.Equal({12, 13}, {exe.ReadSByte(&HB2474), exe.ReadSByte(&H5FED4)})
                   ' The form keeps its ToolTip in a private field named tip, so reflection
                   ' fetches it.
                   Dim tip As ToolTip = GetType(frm扩展).GetField("tip", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                   ' Calling the protected OnMouseEnter on the label acts as a hover and makes the
                   ' ToolTip show the label's tip.
                   GetType(Control).GetMethod("OnMouseEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.lbl开场动画编号, {EventArgs.Empty})
                   ' tooltip_window is a private field of the runtime's ToolTip; its Visible and
                   ' Text tell whether the tip shows and what it says.
                   Dim shown As Control = GetType(ToolTip).GetField("tooltip_window", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tip)
                   Assert.True(shown.Visible, "tip")
                   Assert.StartsWith("开场动画——", shown.Text)
                   m.obj动画.PerformClick()
                   Assert.False(m.btn刷新.Visible OrElse m.btn保存.Visible)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub SwitchingViewsShowsTheClickedViewOnScreen()
        UI.Run(Sub()
                   ' A spot of the input picture: the first entry's solid colour while the 动画 view shows.
                   Dim spot As Point, colour As Color
                   ' Each view serves once as the start view, so both click orders are covered.
                   For Each first As String In {"动画", "扩展"}
                       Dim m As frmMain = UI.Start(UI.Game(), first)
                       ' clicked records the path of switches, so a failed assert names every
                       ' switch before it.
                       Dim other As String = If(first = "动画", "扩展", "动画"), clicked As String = ""
                       ' The views alternate twice, so each one is shown again after the other has
                       ' hidden it.
                       For Each view As String In {first, other, first, other}
                           clicked &= " → " & view
                           ' The start view is already selected, so a click happens only when the
                           ' view differs from SelectedObject; the button is found by its name,
                           ' obj plus the view.
                           If view <> SelectedObject Then CType(m.tool.Items("obj" & view), ToolStripButton).PerformClick()
                           ' spot and colour are taken only the first time 动画 shows and are kept
                           ' for every later check, including the second start; point (50, 50) of
                           ' pic输入 is converted to screen coordinates.
                           If view = "动画" AndAlso spot.IsEmpty Then
                               spot = UI.Forms.frm动画.pic输入.PointToScreen(New Point(50, 50))
                               colour = CType(UI.Forms.frm动画.pic输入.Image, Bitmap).GetPixel(50, 50)
                           End If
                           ' The screen pixel must match the picture's colour exactly when 动画 is
                           ' the view: a match under 扩展 means 动画 still shows through, and a
                           ' mismatch under 动画 means it is hidden.
                           Assert.True((UI.Pixel(spot).ToArgb = colour.ToArgb) = (view = "动画"), view & " is not on screen after" & clicked)
                       Next
                       UI.Quit()
                   Next
               End Sub)
    End Sub

    <Fact>
    Sub SaveWritesAChangedExeUnlessTheGameRuns()
        UI.Run(Sub()
                   Dim game As String = UI.Game()
                   Dim m As frmMain = UI.Start(game, "扩展")
                   ' Right after start nothing differs from the file, so save only reports that
                   ' there is no change.
                   Assert.Equal("未发现game.exe有任何改动！" & vbLf, UI.Answer(Sub() m.btn保存.PerformButtonClick()))
                   ' One changed byte in the buffer gives save something to write.
                   exe.WriteSByte(&HB2474, 7)
                   ' The game path is overwritten with the sleep program so that a process started
                   ' from that very file can run; the argument 30 keeps it alive for 30 seconds.
                   File.Copy("/bin/sleep", game, True)
                   Using p As Process = Process.Start(game, "30")
                       ' While that process runs, save refuses and asks for the game to be quit
                       ' first.
                       Assert.Equal("game.exe正在运行中，" & vbCrLf & "保存前请先退出游戏。" & vbLf, UI.Answer(Sub() m.btn保存.PerformButtonClick()))
                       p.Kill()
                       ' Kill and then WaitForExit, so the process is gone before the next save.
                       p.WaitForExit()
                   End Using
                   Assert.Equal("game.exe保存完毕！" & vbLf, UI.Answer(Sub() m.btn保存.PerformButtonClick()))
                   ' Saving writes the whole buffer, so the file on disk now equals exe byte for
                   ' byte, with the sleep program replaced.
                   Assert.Equal(exe.ToArray, File.ReadAllBytes(game))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub SaveAsWritesTheBufferAndWorksOnTheNewExe()
        UI.Run(Sub()
                   Dim game As String = UI.Game()
                   Dim m As frmMain = UI.Start(game, "扩展")
                   exe.WriteSByte(&HB2474, 7)
                   Dim copy As String = Path.Combine(Path.GetDirectoryName(game), "copy.exe")
                   ' UI.Pick(copy) answers the Save As dialog with copy.exe in the game's folder.
                   Assert.Equal("copy.exe保存完毕！" & vbLf, UI.Answer(Sub() m.mnu另存为.PerformClick(), UI.Pick(copy)))
                   ' After Save As, GamePath names the new file and the view still holds 7, so
                   ' later work goes to the copy.
                   Assert.Equal(copy, GamePath)
                   Assert.Equal(7, File.ReadAllBytes(copy)(&HB2474))
                   Assert.Equal(7D, UI.Forms.frm扩展.num开场动画编号.Value)
                   Dim titles As New List(Of String)
                   ' A second Save As targets a file in another scratch folder.
                   Dim elsewhere As String = Path.Combine(UI.Scratch(), "alone.exe")
                   UI.Answer(Sub() m.mnu另存为.PerformClick(), Sub(f)
                                                                     titles.Add(f.Text)
                                                                     ' The Save As dialog gets the path; any other form,
                                                                     ' such as the prompt that follows it, is closed.
                                                                     If f.Text = "Save As" Then UI.Pick(elsewhere)(f) Else f.Close()
                                                                 End Sub)
                   Assert.True(File.Exists(elsewhere))
                   ' Two forms opened, in this order: Save As, then the prompt for the exe.
                   Assert.Equal({"Save As", "请指定大4MOD的exe文件..."}, titles)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub RefreshReloadsTheExeFromDisk()
        UI.Run(Sub()
                   Dim m As frmMain = UI.Start(UI.Game(), "扩展")
                   ' Focus comes first so that the change from code reaches the buffer.
                   UI.Forms.frm扩展.num开场动画编号.Focus()
                   UI.Forms.frm扩展.num开场动画编号.Value = 8
                   ' 刷新 rereads the file, which drops the unsaved 8 from both the buffer and the
                   ' box.
                   m.btn刷新.PerformClick()
                   Assert.Equal(3, exe.ReadSByte(&HB2474))
                   Assert.Equal(3D, UI.Forms.frm扩展.num开场动画编号.Value)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub PathDialogPicksAnotherGame()
        UI.Run(Sub()
                   Dim m As frmMain = UI.Start(UI.Game())
                   ' UI.Game(True) gives a second game to switch to.
                   Dim other As String = UI.Game(True)
                   UI.Answer(Sub() m.btn路径.PerformClick(), UI.Pick(other))
                   Assert.Equal(other, GamePath)
                   ' The chosen path is stored under PATH/LORNENEX in the ini.
                   Assert.Equal(other, getinistring("PATH", "LORNENEX"))
                   ' Row 4, column 6 of the list shows a sailor name that now comes from the other
                   ' game.
                   Assert.Equal("通关动画：自订·海员", UI.Forms.frmLvw.lvw.Items(4).SubItems(6).Text)
                   Dim titles As New List(Of String)
                   UI.Answer(Sub() m.btn路径.PerformClick(), Sub(f)
                                                                 titles.Add(f.Text)
                                                                 ' The first dialog is answered with this test
                                                                 ' program's own executable; any further form would
                                                                 ' be closed.
                                                                 If titles.Count = 1 Then UI.Pick(Application.ExecutablePath)(f) Else f.Close()
                                                             End Sub)
                   ' Only one form opened and the ini still holds the other game, so that pick
                   ' changes nothing and brings no further prompt.
                   Assert.Equal(1, titles.Count)
                   Assert.Equal(other, getinistring("PATH", "LORNENEX"))
                   titles.Clear()
                   UI.Answer(Sub() m.btn路径.PerformClick(), Sub(f)
                                                                 titles.Add(f.Text)
                                                                 ' Picking /bin/sleep brings a second form, which is
                                                                 ' closed unanswered.
                                                                 If titles.Count = 1 Then UI.Pick("/bin/sleep")(f) Else f.Close()
                                                             End Sub)
                   Assert.Equal(2, titles.Count)
                   ' This time the ini does take /bin/sleep.
                   Assert.Equal("/bin/sleep", getinistring("PATH", "LORNENEX"))
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub AboutShowsTheProgramAndExitCloses()
        UI.Run(Sub()
                   Dim m As frmMain = UI.Start(UI.Game())
                   Dim about As String = Nothing
                   UI.Answer(Sub() m.mnu关于.PerformClick(), Sub(f)
                                                                 ' The about form's title and its label text are read
                                                                 ' while the form is open and joined with a colon.
                                                                 about = f.Text & ":" & UI.Forms.frmAbout.lbl.Text
                                                                 UI.Forms.frmAbout.btnOK.PerformClick()
                                                             End Sub)
                   Assert.Equal("关于:CalneNex" & vbCrLf & "版本 1.0.0.0", about)
                   m.mnu退出.PerformClick()
                   ' 退出 hides the main form.
                   Assert.False(m.Visible)
                   UI.Quit()
               End Sub)
    End Sub

    <Fact>
    Sub NextStartRestoresWindowStateViewAndExe()
        UI.Run(Sub()
                   Dim game As String = UI.Game()
                   Dim m As frmMain = UI.Start(game, "扩展")
                   m.WindowState = FormWindowState.Minimized
                   ' The queue is pumped so the minimized state takes effect before Close stores
                   ' it.
                   UI.Pump()
                   m.Close()
                   ' Closing stores the window state as its integer value under
                   ' CONFIG/WINDOWSTATE.
                   Assert.Equal(CInt(FormWindowState.Minimized), getiniint("CONFIG", "WINDOWSTATE"))
                   ' With these three globals cleared, everything shown next must come from the
                   ' ini and the exe on disk.
                   GamePath = Nothing
                   SelectedObject = Nothing
                   exe = Nothing
                   ' Showing the form again loads it as a new start would.
                   UI.Forms.frmMain.Show()
                   UI.Pump()
                   Assert.Equal(FormWindowState.Minimized, UI.Forms.frmMain.WindowState)
                   Assert.Equal("扩展", SelectedObject)
                   Assert.True(UI.Forms.frmMain.obj扩展.Checked)
                   Assert.Equal(game, GamePath)
                   Assert.Equal(3D, UI.Forms.frm扩展.num开场动画编号.Value)
                   UI.Quit()
               End Sub)
    End Sub

End Class
