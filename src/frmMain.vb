' Edits a game executable and the resource files beside it, all held in memory, with settings in
' an INI file. On load, the form restores its window state and last module from the INI, then
' finds the exe, either from the stored path or by asking the user. ExeFound loads the exe bytes
' into the shared exe stream, reads data and resources, and rebuilds the active module's view. The
' shared SelectedObject value decides which child form is shown or refreshed. Saving writes the
' in-memory exe back to disk, either over the original or to a new file.
Imports System.IO

Class frmMain

#Region "主窗体载入和关闭"

    Private Sub frm_FormClosing(ByVal sender As System.Windows.Forms.Form, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stores the enum as an integer, for example Maximized is saved as 2. A minimized window
        ' is saved too, so the next start opens minimized.
        writeinistring("CONFIG", "WINDOWSTATE", CInt(WindowState))

    End Sub

    Private Sub frm_Load(ByVal sender As System.Windows.Forms.Form, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The INI must exist before any read below, so it is created first.
        InitializeINI()

        '加载窗体状态
        Dim state As String = getinistring("CONFIG", "WINDOWSTATE")
        Try
            ' On first run WINDOWSTATE is empty, so CInt throws and the Catch falls back to
            ' Normal.
            Me.WindowState = CInt(state)
        Catch ex As Exception
            Me.WindowState = FormWindowState.Normal
        End Try

        '加载最后查看的模块
        For Each itm As ToolStripButton In tool.Items
            ' The stored name lacks the "obj" prefix, so "动画" matches button obj动画. An empty
            ' LASTVIEW matches nothing and no module is selected. This click sets SelectedObject
            ' before FindExe, so ExeFound sees the chosen module.
            If itm.Name = "obj" & getinistring("CONFIG", "LASTVIEW") Then itm.PerformClick()
        Next

        '加载exe文件
        FindExe()
    End Sub

#End Region

#Region "初始化 - INI及exe文件"

    Sub InitializeINI()
        '先检查INI文件是否存在
        If File.Exists(ini) = False Then
            ' Close releases the handle from File.Create, so the writes below can open the file.
            File.Create(ini).Close()
            '写入默认内容
            writeinistring("PATH", "LORNENEX", "")
            writeinistring("CONFIG", "LASTVIEW", "")
            writeinistring("CONFIG", "WINDOWSTATE", "")
        End If
    End Sub

    ''' <summary>
    ''' The path is accepted only if the exe exists and EVA.dk4 sits in the same folder. Otherwise
    ''' the path button is clicked, which opens the file dialog once the current handler has
    ''' returned.
    ''' </summary>
    Sub FindExe()
        GamePath = getinistring("PATH", "LORNENEX")
        If File.Exists(GamePath) AndAlso File.Exists(Directory.GetParent(GamePath).FullName & "\EVA.dk4") Then
            Dim f As New FileInfo(GamePath)
            ' Shows the parent folder and the file name, for example C:\Games\X\game.exe is shown
            ' as X\game.exe.
            btn路径.Text = f.Directory.Name & "\" & f.Name
            ExeFound()
        Else
            btn路径.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The steps run in a set order: load the exe, read its data, load resources, clear the control
    ''' flag, rebuild the active module, then refresh.
    ''' </summary>
    Sub ExeFound()
        '加载exe到内存
        exe = New MemoryStreamEx(File.ReadAllBytes(GamePath))
        '读取游戏内部的各种信息
        ReadExeObj()
        '读取各种资源文件
        ReadResource()
        '重置控件
        UninitializeControl()
        '重新初始化控件
        InitializeControl()
        '刷新控件
        ShowObj(True)

    End Sub

    ''' <summary>
    ''' When the custom crew-name setting is on, names come from Name.dk4 in the game folder through
    ''' npc. Otherwise the non-custom reader is used.
    ''' </summary>
    Sub ReadExeObj()
        '读取当前使用的是否是自定义扩展
        i扩展 = New c扩展
        '读取DK4MOD的exe里面的东西
        If i扩展.自定义海员姓名 Then
            npc = New MemoryStreamEx(File.ReadAllBytes(Directory.GetParent(GamePath).FullName & "\Name.dk4"))
            c海员名_自定义.ReadAll()
        Else
            c海员名.ReadAll()
        End If
    End Sub

    Sub ReadResource()
        ' Every resource is opened from the exe's own folder, so all of them must sit beside it.
        Dim path As String = Directory.GetParent(GamePath).FullName
        '读取各种文件进入缓冲区
        EVA = New cLs(path & "\EVA.dk4")
        EventBG1 = New cLs(path & "\EventBG1.dk4")
        EventBG2 = New cLs(path & "\EventBG2.dk4")
        EventBG3 = New cLs(path & "\EventBG3.dk4")
        EventBG4 = New cLs(path & "\EventBG4.dk4")
        EventBG5 = New cLs(path & "\EventBG5.dk4")
        EventBG6 = New cLs(path & "\EventBG6.dk4")
        EventBG7 = New cLs(path & "\EventBG7.dk4")
        EventBG8 = New cLs(path & "\EventBG8.dk4")
        EvFrame = New cLs(path & "\EvFrame.dk4")
        mesfile = New cLs(path & "\mesfile.dk4")
    End Sub

    Sub UninitializeControl()
        ' Clearing this flag before InitializeControl makes the 动画 controls build again for the
        ' newly loaded data.
        frm动画.ControlInitialized = False
    End Sub

    Sub InitializeControl()
        ' Only 动画 has controls to build here. 扩展 needs nothing at this step.
        Select Case SelectedObject
            Case "动画"
                frm动画.InitializeControl()
        End Select
    End Sub

#End Region

#Region "菜单和工具栏"

    Private Sub mnu_Click(ByVal sender As System.Windows.Forms.ToolStripMenuItem, ByVal e As System.EventArgs) Handles mnu退出.Click, mnu关于.Click
        If sender Is mnu退出 Then
            Me.Close()
        ElseIf sender Is mnu关于 Then
            frmAbout.ShowDialog()
        End If
    End Sub

#Region "工具栏"

    Private Sub obj_Click(ByVal sender As System.Windows.Forms.ToolStripButton, ByVal e As System.EventArgs) Handles obj动画.Click, obj扩展.Click
        ' A second click on the current module only reloads its content. It does not switch views
        ' or change the INI.
        If sender.Checked Then
            '功能已经打开了，只要刷新一下内容即可
            ShowObj(True)
        Else
            '设置“当前模块”变量
            ' Every tool item must be a ToolStripButton, or the loop throws.
            For Each tbtn As ToolStripButton In tool.Items
                If tbtn Is sender Then
                    tbtn.Checked = True
                    ' Strips the three-character "obj" prefix, so obj扩展 becomes 扩展. This value is
                    ' what ShowObj and the next start use.
                    SelectedObject = tbtn.Name.Substring(3)
                    writeinistring("CONFIG", "LASTVIEW", SelectedObject)
                Else
                    tbtn.Checked = False
                End If
            Next

            ShowObj()
        End If
    End Sub

    ''' <summary>
    ''' With RefreshOnly, the data of the visible module is reloaded. Without it, the views are
    ''' swapped and the status-bar buttons are toggled. Any other SelectedObject value, including an
    ''' empty one, does nothing.
    ''' </summary>
    Sub ShowObj(Optional ByVal RefreshOnly As Boolean = False)
        If RefreshOnly Then
            Select Case SelectedObject
                Case "动画"
                    frmLvw.LoadEVA()
                Case "扩展"
                    frm扩展.GetInfo()
            End Select
        Else
            Select Case SelectedObject
                Case "动画"
                    '设置按钮不可见
                    btn刷新.Visible = False
                    btn保存.Visible = False

                    '隐藏扩展，显示动画工具栏
                    frm扩展.Hide()

                    With frmLvw
                        .Show()
                        .GetObject()
                    End With

                Case "扩展"

                    ' The separator and size label may still show image info from the 动画 view, so
                    ' the label is hidden here.
                    sep.Visible = True
                    lbl.Visible = False

                    btn刷新.Visible = True
                    btn保存.Visible = True

                    '隐藏动画，显示扩展
                    frmLvw.Hide()

                    With frm扩展
                        .Show()
                        .GetInfo()
                    End With
            End Select
        End If
    End Sub

#End Region

#Region "状态栏 - 保存，读取路径，刷新"

    Private Sub btn_Click(ByVal sender As System.Windows.Forms.ToolStripItem, ByVal e As System.EventArgs) Handles btn路径.Click, _
    btn刷新.Click, _
    btn保存.ButtonClick, _
    mnu另存为.Click

        If sender Is btn路径 Then
            ' BeginInvoke puts the dialog on the message queue, so it opens after the current
            ' handler, such as form Load, has finished.
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 '弹出文件选择框
                                                 Dim ofd As New OpenFileDialog
                                                 With ofd
                                                     .Filter = "exe文件|*.exe"
                                                     ' The dialog starts in the stored exe's folder.
                                                     If GamePath <> "" Then .InitialDirectory = Path.GetDirectoryName(GamePath)
                                                     .Title = "请指定大4MOD的exe文件..."
                                                     If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                                         '比对选择了的exe文件是不是当前运行了的进程
                                                         If Not String.Equals(.FileName, Application.ExecutablePath, StringComparison.OrdinalIgnoreCase) Then
                                                             '写入INI
                                                             writeinistring("PATH", "LORNENEX", .FileName)
                                                             ' FindExe checks the new path again. If EVA.dk4 is
                                                             ' missing there, the dialog opens again, until a
                                                             ' valid exe is chosen or the dialog is cancelled.
                                                             FindExe()
                                                         End If
                                                     End If
                                                 End With

                                             End Sub))
        ElseIf sender Is btn刷新 Then
            ' Rereads everything from disk, which drops any unsaved changes held in exe.
            ExeFound()
        ElseIf sender Is btn保存 Then
            '判断DK4MOD是否仍在运行中
            Dim srv() As Process = Process.GetProcessesByName(System.IO.Path.GetFileNameWithoutExtension(GamePath))

            ' Any process with the exe's base name blocks saving if its full path matches GamePath,
            ' ignoring case.
            If Array.Exists(srv, Function(p) String.Equals(p.MainModule.FileName, GamePath, StringComparison.OrdinalIgnoreCase)) Then
                Dim msg As String
                msg = New FileInfo(GamePath).Name & "正在运行中，" & vbCrLf
                msg &= "保存前请先退出游戏。"
                MsgBox(msg, MsgBoxStyle.Exclamation, Text)
            Else

                '保存exe文件
                Dim fileBytes As Byte() = File.ReadAllBytes(GamePath)
                Dim GameName As String = New FileInfo(GamePath).Name

                '要确保exe被改过才可以保存
                If ArrayEqual(exe.ToArray, fileBytes) Then
                    Dim msg As String = "未发现" & GameName & "有任何改动！"
                    MsgBox(msg, MsgBoxStyle.Exclamation, Text)
                    Exit Sub

                Else

                    File.WriteAllBytes(GamePath, exe.ToArray)
                    Dim msg As String = GameName & "保存完毕！"

                    MsgBox(msg, MsgBoxStyle.Information, Text)
                End If

            End If

        ElseIf sender Is mnu另存为 Then
            '弹出另存为对话框
            Dim sfd As New SaveFileDialog
            With sfd
                .Filter = "exe文件|*.exe"
                ' Starts in the current exe's folder, as the open dialog does.
                If GamePath <> "" Then .InitialDirectory = Path.GetDirectoryName(GamePath)
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    '保存文件
                    File.WriteAllBytes(.FileName, exe.ToArray)

                    Dim msg As String = New FileInfo(.FileName).Name & "保存完毕！"
                    MsgBox(msg, MsgBoxStyle.Information, Text)

                    '替换exe，并重新寻找exe
                    writeinistring("PATH", "LORNENEX", .FileName)
                    ' The saved copy becomes the working exe. If EVA.dk4 is not in the new folder,
                    ' FindExe falls back to the path dialog.
                    FindExe()
                End If
            End With

        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing hides the separator and label. An image shows its size as text, for example
    ''' {Width=640, Height=480}.
    ''' </summary>
    Sub ShowImageInfo(ByVal img As Image)
        If img Is Nothing Then
            sep.Visible = False
            lbl.Visible = False
        Else
            sep.Visible = True
            With lbl
                .Text = img.Size.ToString
                .Visible = True
            End With
        End If
    End Sub

#End Region

#End Region

End Class
