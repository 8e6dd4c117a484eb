''' <summary>
''' Plays one audio file through Windows MCI text commands under the fixed alias "music", and shows
''' its state on a button, a progress bar and a label. Setting Music closes the alias and, for a
''' non-empty path, opens the file and loads its length into prg.Maximum. Play, Pause, ResumePlay,
''' StopPlay and the seek methods then send commands to that same alias. While playing, the timer
''' polls the position into prg.Value, and reaching the length raises Stopped, which rewinds through
''' StopPlay. The Mode string decides what the play button does next and which image it shows.
''' </summary>
Class MediaPlayer

    Private _music As String
    Private _mode As String

    <System.ComponentModel.DefaultValue("")> _
    Public Property Music() As String
        Get
            Return _music
        End Get
        Set(ByVal value As String)
            _music = value
            ' Any change first closes the shared "music" alias, so nothing plays on, and MCI cannot
            ' open an alias that is already in use. An empty path then only clears the length.
            ClosePlay()
            If _music = "" Then
                prg.Maximum = 0
                UpdateView()
            Else
                Initialize()
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue("stopped")> _
    Public Property Mode() As String
        Get
            Return _mode
        End Get
        Set(ByVal value As String)
            _mode = value
            ' Only these three strings change the image; any other value is stored but leaves the
            ' button as it was.
            Select Case _mode
                Case "stopped"
                    btnPlay.Image = My.Resources.img_Play
                Case "playing"
                    btnPlay.Image = My.Resources.img_Pause
                Case "paused"
                    btnPlay.Image = My.Resources.img_Play
            End Select
        End Set
    End Property

    Private Sub btn_Click(ByVal sender As Button, ByVal e As System.EventArgs) Handles btnPlay.Click, btnStop.Click, btnBackward.Click, btnForward.Click
        ' The play button toggles by Mode: stopped starts, playing pauses, paused resumes. Only
        ' Mode is read, so it must match what MCI is doing.
        If sender Is btnPlay Then
            Select Case Mode
                Case "stopped" : Play()
                Case "playing" : Pause()
                Case "paused" : ResumePlay()
            End Select
        ElseIf sender Is btnStop Then
            StopPlay()
        ElseIf sender Is btnBackward Then
            Backward()
        ElseIf sender Is btnForward Then
            Forward()
        End If
    End Sub

    Public Sub Initialize()
        Dim mciCommands_open, mciCommands_length As String

        ' The path is wrapped in quotes so MCI keeps a path with spaces as one argument. The open
        ' needs the alias to be closed first, which the Music setter does.
        mciCommands_open = "open """ & Music & """ alias music"
        mciSendString(mciCommands_open, "", 0, 0)

        ' MCI writes the reply as text into a null-filled buffer, so the text ends at the first
        ' Chr(0). UpdateView treats the value as milliseconds. A file that MCI cannot open leaves
        ' the reply empty, which Val reads as a length of 0.
        mciCommands_length = StrDup(255, Chr(0))
        mciSendString("status music length", mciCommands_length, 255, 0)
        mciCommands_length = mciCommands_length.Substring(0, mciCommands_length.IndexOf(Chr(0)))

        prg.Maximum = Val(mciCommands_length)
        UpdateView()
    End Sub
    Public Sub Play()
        ' Mode is set first so the button shows the pause image; the timer then polls the position
        ' into the progress bar.
        Mode = "playing"

        mciSendString("play music", "", 0, 0)

        tmr.Start()
    End Sub
    Public Sub Pause()
        Mode = "paused"

        mciSendString("pause music", "", 0, 0)

        tmr.Stop()
        ' False shows the paused position rather than the full length.
        UpdateView(False)
    End Sub
    Public Sub ResumePlay()
        Mode = "playing"

        mciSendString("play music", "", 0, 0)

        tmr.Start()
    End Sub
    Public Sub StopPlay()
        Mode = "stopped"

        mciSendString("stop music", "", 0, 0)

        tmr.Stop()
        ' Rewinding here makes the next Play start from the beginning, and UpdateView() puts the
        ' label back to the total length.
        mciSendString("seek music to start", "", 0, 0)
        prg.Value = 0
        UpdateView()
    End Sub
    Public Sub ClosePlay()
        Mode = "stopped"

        mciSendString("close music", "", 0, 0)

        tmr.Stop()
        prg.Value = 0
        UpdateView()
    End Sub
    Public Sub Backward()
        Select Case Mode
            Case "playing"
                ' Steps are 5000 ms. An MCI seek halts playback, so ResumePlay restarts it; in
                ' stopped mode nothing moves.
                Seek(prg.Value - 5000)
                ResumePlay()
            Case "paused"
                Seek(prg.Value - 5000)
        End Select
    End Sub
    Public Sub Forward()
        Select Case Mode
            Case "playing"
                Seek(prg.Value + 5000)
                ResumePlay()
            Case "paused"
                Seek(prg.Value + 5000)
        End Select
    End Sub
    Public Sub Seek(ByVal pos As Integer)
        ' Targets are clamped to 0..prg.Maximum. For example, with a length of 180000 and a
        ' position of 178000, Forward asks for 183000, which becomes a seek to end with Value
        ' 180000.
        If pos < 0 Then
            mciSendString("seek music to start", "", 0, 0)
            prg.Value = 0
        ElseIf pos > prg.Maximum Then
            mciSendString("seek music to end", "", 0, 0)
            prg.Value = prg.Maximum
        Else
            mciSendString("seek music to " & pos, "", 0, 0)
            prg.Value = pos
        End If

        UpdateView(False)
    End Sub

    Private Sub tmr_Tick(ByVal sender As Timer, ByVal e As System.EventArgs) Handles tmr.Tick
        Dim s As String
        s = StrDup(255, Chr(0))
        mciSendString("status music position", s, 255, 0)
        s = s.Substring(0, s.IndexOf(Chr(0)))
        ' An empty or non-numeric reply, as when no file is open, is skipped so the bar is never
        ' set from it.
        If IsNumeric(s) Then
            prg.Value = s
            UpdateView(False)
            ' The text is compared as a number with the length; at the end Stopped fires and
            ' mp_Stopped rewinds through StopPlay.
            If s >= prg.Maximum Then RaiseEvent Stopped()
        End If
    End Sub

    Public Event Stopped()
    Public Sub mp_Stopped() Handles Me.Stopped
        StopPlay()
    End Sub


    Sub UpdateView(Optional ByVal length As Boolean = True)
        Dim wspan As TimeSpan
        If length Then
            wspan = TimeSpan.FromMilliseconds(prg.Maximum)
        Else
            wspan = TimeSpan.FromMilliseconds(prg.Value)
        End If

        ' Example: 185250 ms gives 00:03:05.250; whole days are not shown, since Hours only runs
        ' from 0 to 23.
        lbl.Text = String.Format("{0:d2}", wspan.Hours) & _
                    ":" & _
                    String.Format("{0:d2}", wspan.Minutes) & _
                    ":" & _
                    String.Format("{0:d2}", wspan.Seconds) & _
                    "." & _
                    String.Format("{0:d3}", wspan.Milliseconds)
    End Sub


End Class
