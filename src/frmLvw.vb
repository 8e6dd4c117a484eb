' Lists the entries of the loaded EVA archive, shows each entry's stored size, unpacked size and
' three counts read through cEA, and rebuilds the archive bytes on save. Each row's Name holds the
' source entry's tag, used as an index into EVA. Its Tag is Nothing while the row still uses that
' entry's own data, or holds replacement bytes otherwise. The edit handlers and Output read that
' pair to pick the data. Selection changes drive frmLvw动画 and frm动画. Most commands read
' SelectedItems(0), so they are only enabled while a row is selected.
Partial Friend Class frmLvw

#Region " 窗体 "

    Public Sub New()
        InitializeComponent()
        ' Parented here, before it has a handle: under Mono, re-parenting in Load loses the handle.
        ' A form must stop being top-level before it can be placed inside another control.
        Me.TopLevel = False
        Me.Parent = frmMain.pnl
        ' Fills the host panel so the embedded list takes the whole area.
        Me.Dock = DockStyle.Fill
    End Sub

    Private Sub frm_Load(ByVal sender As System.Windows.Forms.Form, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeControl()
    End Sub

    ''' <summary>
    ''' Rebuilds the columns from scratch; Clear also drops any rows, so LoadEVA must run afterwards
    ''' to fill them again.
    ''' </summary>
    Public Sub InitializeControl()
        With lvw
            .Clear()
            Dim Cols() As ColumnHeader

            ' Eight headers but each row carries only seven texts, so the trailing blank column
            ' stays empty.
            Dim txt() As String = {"", "大小", "解压后大小", "图像", "文字", "音轨", "说明", ""}
            ReDim Cols(UBound(txt))
            For i As Integer = 0 To UBound(txt)
                Cols(i) = New ColumnHeader
                With Cols(i)
                    .Text = txt(i)
                    ' Width starts at zero and AutoResizeColumns below sizes every column to its
                    ' content.
                    .Width = 0
                    ' Shifting by one right-aligns columns 1 to 5: both sizes and the three
                    ' counts. The index, description and blank column stay left-aligned.
                    Select Case i - 1
                        Case 0 To 4
                            .TextAlign = HorizontalAlignment.Right
                    End Select
                End With
            Next
            .Columns.AddRange(Cols)
            .AutoResizeColumns()
        End With
    End Sub

#End Region

#Region " 获取实例 "

    ''' <summary>
    ''' Shows both companion forms before filling the list, so the selection made during loading can
    ''' update them. frm动画's controls are initialised only once, and only after an executable is
    ''' loaded.
    ''' </summary>
    Public Sub GetObject()
        frmLvw动画.Show()

        With frm动画
            .Show()
            If exe IsNot Nothing AndAlso Not .ControlInitialized Then .InitializeControl()
        End With

        LoadEVA()
    End Sub

#End Region

#Region " 退出 "

#Region " 加载 "

    ''' <summary>
    ''' Refills the rows from EVA, one per entry in entry order, then enables the list-wide buttons.
    ''' With no executable or no entries it disables everything and clears the preview.
    ''' </summary>
    Public Sub LoadEVA()
        With lvw
            .Items.Clear()

            If exe IsNot Nothing AndAlso EVA.itemcount > 0 Then
                Dim ts(EVA.itemcount - 1) As ListViewItem
                For i As Integer = 0 To UBound(ts)
                    With EVA.Item(i)
                        ' Counts come from the unpacked data; the size columns show srclen and
                        ' dstlen as they are stored.
                        Dim sub0() As Byte = .解压后数据()
                        If cEA.IsEA(sub0) Then
                            Dim sub1 As New cEA(sub0)
                            ' The row index i is implicitly converted to its text. Column 6 takes
                            ' its description by position from mEA.
                            ts(i) = New ListViewItem( _
                                New String() {i, _
                                              String.Format("{0:n0}", .srclen), _
                                              String.Format("{0:n0}", .dstlen), _
                                              sub1.itemcount(0), _
                                              sub1.itemcount(1), _
                                              sub1.itemcount(2), _
                                              mEA.说明(i)} _
                                )
                            ts(i).Name = .tag
                        Else
                            ' Non-EA entries show zero counts, and their sizes, which Output reads.
                            ts(i) = New ListViewItem( _
                                New String() {i, String.Format("{0:n0}", .srclen), String.Format("{0:n0}", .dstlen), 0, 0, 0, mEA.说明(i)} _
                                )
                            ts(i).Name = .tag
                        End If
                    End With
                Next
                .Items.AddRange(ts)

                ' Selecting the first row starts the list with a current item for the per-item
                ' commands.
                .Items(0).Selected = True

                ItemLoaded()
            Else
                ItemLoaded(False)
                ItemSelectionCleared()
                frmLvw动画.LoadEA()
            End If

            .AutoResizeColumns()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Covers the commands that act on the whole list, not on one row; called with False when
    ''' nothing is loaded.
    ''' </summary>
    Public Sub ItemLoaded(Optional ByVal loaded As Boolean = True)
        btn刷新.Enabled = loaded
        btn保存.Enabled = loaded
        btn添加.Enabled = loaded
        btn导出.Enabled = loaded
    End Sub

#End Region

#Region " 按钮 "

    Private Sub btn_Click(sender As ToolStripItem, e As System.EventArgs) Handles btn刷新.Click, btn保存.Click, _
                                                                                  btn添加.ButtonClick, mnu插入.Click, _
                                                                                  btn删除.Click, _
                                                                                  btn复制.Click, btn粘贴.Click, _
                                                                                  btn导出.ButtonClick, mnu导出当前项.Click, _
                                                                                  btn导入.Click
        If sender Is btn刷新 Then

            LoadEVA()

        ElseIf sender Is btn保存 Then

            ' Output rebuilds the whole file from the rows, so an unchanged list should reproduce
            ' EVA.b byte for byte.
            Dim new_dk4() As Byte = Output()

            If ArrayEqual(EVA.b, new_dk4) Then
                '没有更改

                MsgBox("未发现EVA.dk4有任何改动！", MsgBoxStyle.Exclamation, frmMain.Text)

            Else
                '保存

                System.IO.File.WriteAllBytes(EVA.path, new_dk4)

                MsgBox("EVA.dk4保存完毕！", MsgBoxStyle.Information, frmMain.Text)

                ' Reloads EVA so that later comparisons and original-data lookups use the bytes
                ' just written.
                EVA = New cLs(IO.Directory.GetParent(GamePath).FullName & "\EVA.dk4")

                LoadEVA()
            End If

        ElseIf sender Is btn添加 Then

            With lvw
                Dim lvwItem As ListViewItem
                If .SelectedItems.Count > 0 Then
                    ' Adds after the selected row, or at the end when none is selected. A new row
                    ' has no Name, so its data always comes from Tag.
                    Dim index As Integer = .SelectedIndices(0) + 1
                    lvwItem = New ListViewItem( _
                        New String() {index, 32, 32, 0, 0, 0, mEA.说明(index)} _
                        )
                    lvwItem.Tag = cEA.head()
                    .Items.Insert(index, lvwItem)

                    ' Rows after the insertion point shift down by one. Their index text and
                    ' position-based description are rewritten. For example, inserting at 3
                    ' renumbers old rows 3, 4… as 4, 5….
                    For i As Integer = index + 1 To .Items.Count - 1
                        .Items(i).Text = i
                        .Items(i).SubItems(6).Text = mEA.说明(i)
                    Next
                Else
                    lvwItem = New ListViewItem( _
                        New String() {.Items.Count, 32, 32, 0, 0, 0, mEA.说明(.Items.Count)} _
                        )
                    lvwItem.Tag = cEA.head()
                    .Items.Add(lvwItem)
                End If

                lvwItem.Selected = True
                .AutoResizeColumn(0, 1, 6)
            End With

        ElseIf sender Is mnu插入 Then

            With lvw
                ' Unlike add, insert puts the new row before the selected one, taking over its
                ' index.
                Dim index As Integer = .SelectedIndices(0)

                Dim lvwItem As ListViewItem

                lvwItem = New ListViewItem( _
                    New String() {index, 32, 32, 0, 0, 0, mEA.说明(index)} _
                    )
                lvwItem.Tag = cEA.head()
                .Items.Insert(index, lvwItem)

                For i As Integer = index + 1 To .Items.Count - 1
                    .Items(i).Text = i
                    .Items(i).SubItems(6).Text = mEA.说明(i)
                Next

                lvwItem.Selected = True
                .AutoResizeColumn(0, 1, 6)
            End With

        ElseIf sender Is btn删除 Then

            With lvw
                Dim index As Integer = .SelectedIndices(0)
                ' After removal the row that moved into the gap is selected. If the last row was
                ' removed, the one before it is selected instead. For example, with 5 rows,
                ' deleting index 4 leaves 4 rows and selects index 3, with no renumbering needed.
                .Items.RemoveAt(index)

                If .Items.Count > 0 Then
                    If .Items.Count > index Then
                        .Items(index).Selected = True

                        For i As Integer = index To .Items.Count - 1
                            .Items(i).Text = i
                            .Items(i).SubItems(6).Text = mEA.说明(i)
                        Next
                    Else
                        .Items(index - 1).Selected = True
                    End If
                Else
                    ItemSelectionCleared()
                    frmLvw动画.LoadEA()
                End If

                .AutoResizeColumn(1, 6)
            End With

        ElseIf sender Is btn复制 Then

            With lvw.SelectedItems(0)
                ' Clone copies the texts; Name and Tag are copied by hand so paste can rebuild the
                ' data source.
                tmpEA = .Clone
                tmpEA.Name = .Name
                tmpEA.Tag = .Tag
                btn粘贴.Enabled = True
            End With

        ElseIf sender Is btn粘贴 Then

            With lvw.SelectedItems(0)
                ' Paste replaces only the data source; RefreshItem then recomputes sizes and
                ' counts, while the row keeps its own index and description.
                .Name = tmpEA.Name
                .Tag = tmpEA.Tag
                RefreshItem()
                frmLvw动画.LoadEA()
            End With

        ElseIf sender Is btn导出 Then

            Dim Dlg As New FolderBrowserDialog
            With Dlg
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim Count As Integer = lvw.Items.Count
                    For i As Integer = 0 To Count - 1
                        Dim temp() As Byte
                        With lvw.Items(i)
                            ' A row with a numeric Name and no Tag exports its source entry's
                            ' unpacked data; every other row exports its Tag bytes. Files are
                            ' named by the index column.
                            If IsNumeric(.Name) AndAlso .Tag Is Nothing Then
                                temp = EVA.Item(.Name).解压后数据()
                            Else
                                temp = .Tag
                            End If
                        End With
                        System.IO.File.WriteAllBytes(.SelectedPath & "\" & lvw.Items(i).Text & ".dat", temp)
                    Next

                    MsgBox("全部导出完毕！", MsgBoxStyle.Information, frmMain.Text)
                End If
            End With

        ElseIf sender Is mnu导出当前项 Then

            Dim temp() As Byte
            With lvw.SelectedItems(0)
                If IsNumeric(.Name) AndAlso .Tag Is Nothing Then
                    temp = EVA.Item(.Name).解压后数据()
                Else
                    temp = .Tag
                End If
            End With

            Dim SaveDlg As New SaveFileDialog
            With SaveDlg
                .FileName = lvw.SelectedItems(0).Text & ".dat"
                .Filter = "所有文件|*.*"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    System.IO.File.WriteAllBytes(.FileName, temp)
                    MsgBox("当前项导出完毕！", MsgBoxStyle.Information, frmMain.Text)
                End If
            End With

        ElseIf sender Is btn导入 Then

            Dim OpenDlg As New OpenFileDialog
            With OpenDlg
                .Filter = "所有文件|*.*"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim temp() As Byte = IO.File.ReadAllBytes(.FileName)
                    If cEA.IsEA(temp) Then
                        With lvw.SelectedItems(0)
                            ' Importing data equal to the source entry's unpacked bytes clears
                            ' Tag, so the row goes back to the original entry and Output writes
                            ' its raw stored data.
                            If IsNumeric(.Name) AndAlso ArrayEqual(EVA.Item(.Name).解压后数据(), temp) Then
                                .Tag = Nothing
                            Else
                                .Tag = temp
                            End If
                        End With
                        RefreshItem()
                        frmLvw动画.LoadEA()
                        MsgBox("动画格式导入完毕！", MsgBoxStyle.Information, frmMain.Text)
                    Else
                        MsgBox("格式不对！", MsgBoxStyle.Exclamation, frmMain.Text)
                    End If
                End If
            End With

        End If
    End Sub

#Region " 刷新SubItem "

    ''' <summary>
    ''' Recomputes the selected row's columns from its current data source. For replacement bytes
    ''' both size columns show the Tag length, because Output writes Tag as it stands. Data that is
    ''' not in EA format shows zero counts.
    ''' </summary>
    Public Sub RefreshItem()
        With lvw.SelectedItems(0)
            Dim temp() As Byte
            If IsNumeric(.Name) AndAlso .Tag Is Nothing Then
                temp = EVA.Item(.Name).解压后数据

                .SubItems(1).Text = String.Format("{0:n0}", EVA.Item(.Name).srclen)
                .SubItems(2).Text = String.Format("{0:n0}", EVA.Item(.Name).dstlen)
            Else
                temp = .Tag

                .SubItems(1).Text = String.Format("{0:n0}", .Tag.length)
                .SubItems(2).Text = String.Format("{0:n0}", .Tag.length)
            End If

            If cEA.IsEA(temp) Then
                Dim sub0 As New cEA(temp)
                Dim i As Integer
                For i = 0 To 2
                    .SubItems(3 + i).Text = sub0.itemcount(i)
                Next
            Else
                Dim i As Integer
                For i = 0 To 2
                    .SubItems(3 + i).Text = 0
                Next
            End If
        End With
        lvw.AutoResizeColumn(1)
    End Sub

#End Region

#Region " 输出IO "

    ''' <summary>
    ''' Builds the archive: a fixed 16-byte header, EVA.dic, a table of three big-endian integers
    ''' per row, four zero bytes, then every row's data in list order.
    ''' </summary>
    Public Function Output() As Byte()
        Dim ms As New IO.MemoryStream
        Dim bw As New IO.BinaryWriter(ms)

        With bw
            .Write(New Byte(15) { _
                      &H4C, &H73, &H31, &H32, &H20, &H20, &H20, &H20, _
                      &H20, &H20, &H20, &H20, &H20, &H20, &H20, &H20 _
                      })
            .Write(EVA.dic)

            Dim Count As Integer = lvw.Items.Count
            If Count > 0 Then
                ' The first data pointer is that fixed base plus 12 table bytes per row. Each
                ' later pointer adds the previous row's size column. For example, sizes 100 and 50
                ' give pointers base and base+100.
                Dim ptr As Integer = &H114 + &HC * Count
                For i As Integer = 0 To Count - 1
                    ' The size column drives the pointer, so it must equal the length of the bytes
                    ' written below or later offsets shift.
                    Dim ref As Integer = lvw.Items(i).SubItems(1).Text
                    Dim addr As Byte() = BitConverter.GetBytes(ref)
                    ' Reversing BitConverter's bytes gives big-endian order on a little-endian
                    ' machine.
                    .Write(New Byte() {addr(3), addr(2), addr(1), addr(0)})

                    Dim len As Integer = lvw.Items(i).SubItems(2).Text
                    addr = BitConverter.GetBytes(len)
                    .Write(New Byte() {addr(3), addr(2), addr(1), addr(0)})

                    addr = BitConverter.GetBytes(ptr)
                    .Write(New Byte() {addr(3), addr(2), addr(1), addr(0)})
                    ptr += ref
                Next
                ' The literal 0 is an Integer, so this writes four zero bytes.
                .Write(0)
                Dim temp() As Byte
                For i As Integer = 0 To Count - 1
                    With lvw.Items(i)
                        If IsNumeric(.Name) AndAlso .Tag Is Nothing Then
                            ' Untouched rows write the entry's raw stored data, whose length
                            ' matches the srclen shown in column 1.
                            temp = EVA.Item(.Name).原始数据()
                        Else
                            temp = .Tag
                        End If
                    End With
                    .Write(temp)
                Next
            End If
        End With

        Return ms.ToArray()
    End Function

#End Region

#End Region

#End Region

#Region " 选择项 "

    ''' <summary>
    ''' If the selected row's data is not in EA format, it is replaced with a fresh cEA.head() so
    ''' the editor always gets parseable data. Then the commands are enabled and the preview
    ''' reloads.
    ''' </summary>
    Private Sub lvw_ItemSelected(ByVal sender As ListViewEx, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvw.ItemSelected

        Dim s() As Byte
        With lvw.SelectedItems(0)
            If IsNumeric(.Name) AndAlso .Tag Is Nothing Then
                s = EVA.Item(.Name).解压后数据()
            Else
                s = .Tag
            End If

            If Not cEA.IsEA(s) Then
                .Tag = cEA.head
                RefreshItem()
            End If
        End With

        ItemSelected()

        LoadEA()

        sender.Focus()
    End Sub

    Public Sub ItemSelected()
        mnu插入.Enabled = True
        btn删除.Enabled = True
        btn复制.Enabled = True
        ' Paste stays off until something has been copied.
        btn粘贴.Enabled = tmpEA IsNot Nothing
        mnu导出当前项.Enabled = True
        btn导入.Enabled = True
    End Sub

    ''' <summary>
    ''' Rows before i扩展.开场动画编号 get 608×448 target rectangles and the border image. All later rows
    ''' get 640×480 rectangles and no overlay.
    ''' </summary>
    Public Sub LoadEA()
        frmLvw动画.LoadEA()

        If lvw.SelectedIndices(0) < i扩展.开场动画编号 Then
            With frm动画
                .txt矩形.MaximumDst(608, 448)
                .txt矩形.dstRect = New Rectangle(0, 0, 608, 448)
                .txt矩形Ⅰ.MaximumDst(608, 448)
                .txt矩形Ⅰ.dstRect = New Rectangle(0, 0, 608, 448)
                .txt矩形Ⅱ.MaximumDst(608, 448)
                .txt矩形Ⅱ.dstRect = New Rectangle(0, 0, 608, 448)

                .pic输出.Image = cBitmap.边框()
            End With
        Else
            With frm动画
                .txt矩形.MaximumDst(640, 480)
                .txt矩形.dstRect = New Rectangle(0, 0, 640, 480)
                .txt矩形Ⅰ.MaximumDst(640, 480)
                .txt矩形Ⅰ.dstRect = New Rectangle(0, 0, 640, 480)
                .txt矩形Ⅱ.MaximumDst(640, 480)
                .txt矩形Ⅱ.dstRect = New Rectangle(0, 0, 640, 480)

                .pic输出.Image = Nothing
            End With
        End If
    End Sub

#Region " 删除 "

    ''' <summary>
    ''' With nothing selected the per-item commands are disabled and the preview is reloaded.
    ''' </summary>
    Private Sub lvw_ItemSelectionCleared(ByVal sender As ListViewEx, ByVal e As System.EventArgs) Handles lvw.ItemSelectionCleared
        ItemSelectionCleared()
        frmLvw动画.LoadEA()
    End Sub

    Public Sub ItemSelectionCleared()
        mnu插入.Enabled = False
        btn删除.Enabled = False
        btn复制.Enabled = False
        ' Paste is switched off here even when a copy is held; ItemSelected turns it back on once
        ' a row is selected.
        btn粘贴.Enabled = False
        mnu导出当前项.Enabled = False
        btn导入.Enabled = False
    End Sub

#End Region

#End Region

End Class
