Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports CalneNex

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one thread, as the program itself does: VB's default form
''' instances (My.Forms) belong to the thread that made them.
''' </summary>
Module UI
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly worker As Thread = Begin()

    Private Function Begin() As Thread
        Dim t As New Thread(Sub()
                                For Each a As Action In work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub Run(ByVal test As Action)
        Dim err As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             test()
                         Catch ex As Exception
                             err = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then err.Throw()
    End Sub

    Function Forms() As CalneNex.My.MyProject.MyForms
        Return CalneNex.My.MyProject.Forms
    End Function

    ''' <summary>
    ''' A list row as its texts joined by "|".
    ''' </summary>
    Function Row(ByVal itm As ListViewItem) As String
        Return String.Join("|", From s As ListViewItem.ListViewSubItem In itm.SubItems Select s.Text)
    End Function

    Sub Pump(Optional ByVal ms As Integer = 300)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>
    ''' A fresh sample game folder; returns its exe.
    ''' </summary>
    Function Game(Optional ByVal customNames As Boolean = False) As String
        Return SampleGame.Write(Scratch(), customNames)
    End Function

    Function Scratch() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "CalneNex.Tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>
    ''' Starts the main form as My.Application does, with config.ini naming the game exe and the
    ''' last view.
    ''' </summary>
    Function Start(ByVal exePath As String, Optional ByVal view As String = "动画") As frmMain
        Quit()
        ini = Path.Combine(Scratch(), "config.ini")
        writeinistring("PATH", "LORNENEX", exePath)
        writeinistring("CONFIG", "LASTVIEW", view)
        Forms.frmMain.Show()
        Pump()
        Return Forms.frmMain
    End Function

    Sub Quit()
        If Forms.frmMain.Visible Then Forms.frmMain.Close()
        Forms.frmMain.Dispose()
        exe = Nothing
        tmpEA = Nothing
        tmp图像 = Nothing
        tmp文字 = Nothing
        tmp音乐 = Nothing
    End Sub

    ''' <summary>
    ''' Runs act while a timer answers the modal windows it opens: respond gets each one (a message
    ''' box is closed when respond is Nothing). Returns the message texts seen, one a line.
    ''' </summary>
    Function Answer(ByVal act As Action, Optional ByVal respond As Action(Of Form) = Nothing) As String
        Dim seen As New Text.StringBuilder
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso f.Visible Then
                                       Dim msg As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If msg IsNot Nothing Then
                                           seen.Append(msg.GetValue(f) & vbLf)
                                           f.Close()
                                       ElseIf respond IsNot Nothing Then
                                           respond(f)
                                       Else
                                           f.Close()
                                       End If
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
            Pump()
        Finally
            t.Stop()
        End Try
        Return seen.ToString
    End Function

    ''' <summary>
    ''' The dark pixels that the screen shows in a control's text area (its left part, without the
    ''' 18-pixel buttons of an up-down box): what a user sees written there.
    ''' </summary>
    Function Ink(ByVal c As Control) As Integer
        Pump()
        Dim r As Rectangle = c.RectangleToScreen(c.ClientRectangle)
        Dim n As Integer = 0
        Using bmp As New Bitmap(r.Width, r.Height), g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            For x As Integer = 0 To r.Width - 19
                For y As Integer = 0 To r.Height - 1
                    Dim p As Color = bmp.GetPixel(x, y)
                    If CInt(p.R) + p.G + p.B < 200 Then n += 1
                Next
            Next
        End Using
        Return n
    End Function

    ''' <summary>
    ''' The colour that the screen shows at p.
    ''' </summary>
    Function Pixel(ByVal p As Point) As Color
        Pump()
        Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(p, Point.Empty, bmp.Size)
            Return bmp.GetPixel(0, 0)
        End Using
    End Function

    ''' <summary>
    ''' Answers a file, folder or colour dialog with value, as if the user had picked it and pressed OK.
    ''' </summary>
    Function Pick(ByVal value As Object) As Action(Of Form)
        Return Sub(f)
                   Dim dlg As Object = f.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                   If TypeOf dlg Is FileDialog Then
                       Dim ctl = f.Controls.Cast(Of Control)()
                       ctl.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = value
                       ctl.OfType(Of Button).First(Function(c) c.Text = "Open" OrElse c.Text = "Save").PerformClick()
                       Return
                   ElseIf TypeOf dlg Is FolderBrowserDialog Then
                       dlg.SelectedPath = value
                   Else
                       dlg.Color = value
                   End If
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

End Module
