' Loads one binary resource, shows its 图像, 文字 and 音乐 sections as record lists in three tabs, and
' rebuilds the bytes from those lists when saving. LoadEA takes the bytes of the item selected in
' frmLvw.lvw and cuts each section into records. The first UInt16 of each record gives its length
' in 4-byte units. Each record's raw bytes are kept in its ListViewItem.Tag, and the visible
' columns are only parsed from that Tag. The toolbar actions change Tags and call RefreshItem to
' re-parse them, Output joins all Tags behind a new 32-byte header, and every selection change is
' passed to frm动画.GetInfo so its panel follows the selected record.
Imports System.IO
Partial Friend Class frmLvw动画

    Public Sub New()
        InitializeComponent()
        ' Parented here, before it has a handle: under Mono, re-parenting in Load loses the handle.
        ' TopLevel must be False before the form can be parented to a panel. Windows Forms rejects
        ' a top-level control as a child.
        Me.TopLevel = False
        Me.Parent = frmLvw.split1.Panel2
        Me.Dock = DockStyle.Fill
    End Sub

    Private Sub frm_Load(ByVal sender As System.Windows.Forms.Form, ByVal e As System.EventArgs) Handles Me.Load
        InitializeControl()
    End Sub

    ''' <summary>
    ''' Rebuilds the headers of the three tab lists. Each column array matches, in order, the
    ''' sub-item arrays that LoadEA and RefreshItem fill for that tab.
    ''' </summary>
    Sub InitializeControl()
        Dim column() As String
        For i As Integer = 0 To 2
            Select Case i
                Case 0
                    column = {"类型", "时间轴", "描述"}
                Case 1
                    column = {"时间轴", "坐标", "字号", "文字"}
                Case 2
                    column = {"时间轴", "音轨"}
            End Select
            Dim tp As TabPage = Me.tab.TabPages(i)
            ' Tab i must hold a ListViewEx named "lvw" & i. Output finds the lists by the same
            ' names.
            Dim lvw As ListViewEx = TryCast(tp.Controls("lvw" & i), ListViewEx)
            With lvw
                ' Clear removes the columns as well as the items, so calling this again does not
                ' stack duplicate headers.
                .Clear()
                Dim colhead(UBound(column)) As ColumnHeader
                For j As Integer = 0 To UBound(column)
                    colhead(j) = New ColumnHeader
                    With colhead(j)
                        .Text = column(j)
                        ' Width 0 leaves sizing to AutoResizeColumns once the headers are added.
                        .Width = 0
                        If i = 1 AndAlso j = 2 Then .TextAlign = HorizontalAlignment.Right
                    End With
                Next
                .Columns.AddRange(colhead)
                .AutoResizeColumns()
            End With
        Next
    End Sub

    ''' <summary>
    ''' With no item selected in frmLvw.lvw, all three lists are emptied and the load-dependent
    ''' buttons are disabled. Otherwise each section is parsed into its list.
    ''' </summary>
    Sub LoadEA()
        If frmLvw.lvw.SelectedItems.Count > 0 Then
            Dim lvi As ListViewItem = frmLvw.lvw.SelectedItems.Item(0)
            Dim data() As Byte
            ' A numeric name with no Tag means the item is still unedited, so its bytes come from
            ' EVA. After a save the Tag holds the edited bytes and takes precedence.
            If IsNumeric(lvi.Name) AndAlso lvi.Tag Is Nothing Then
                data = EVA.Item(lvi.Name).解压后数据
            Else
                data = lvi.Tag
            End If
            Dim oEA As New cEA(data)

            '---------------------------------------------------------------------------------图像
            With lvw0
                .Items.Clear()
                If oEA.itemcount(0) > 0 Then
                    ' Records of a section lie back to back, starting at the offset cEA reports
                    ' for that section.
                    Dim intOffset As Integer = oEA.itemoffset(0)
                    For i As Integer = 0 To oEA.itemcount(0) - 1
                        ' The length word counts 4-byte units: a leading UInt16 of 6 copies 24
                        ' bytes and moves intOffset 24 bytes on to the next record.
                        Dim intItemLen As Integer = BitConverter.ToUInt16(data, intOffset) * 4
                        Dim byteItem(intItemLen - 1) As Byte
                        Array.Copy(data, intOffset, byteItem, 0, intItemLen)
                        intOffset += intItemLen
                        Dim objOne As New cEA.图像(byteItem)
                        Dim strSubItem() As String = {mEA.类型(objOne.类型), objOne.时间轴.ToString, objOne.描述}
                        Dim li As New ListViewItem(strSubItem)
                        ' The Tag keeps the exact record bytes. RefreshItem, Output and
                        ' GetImageSrc all read from it, not from the displayed text.
                        li.Tag = byteItem
                        .Items.Add(li)
                    Next
                    .Items.Item(0).Selected = True
                End If
                .AutoResizeColumns()
            End With
            '---------------------------------------------------------------------------------文字
            With lvw1
                .Items.Clear()
                If oEA.itemcount(1) > 0 Then
                    Dim intOffset As Integer = oEA.itemoffset(1)
                    For i As Integer = 0 To oEA.itemcount(1) - 1
                        Dim intItemLen As Integer = BitConverter.ToUInt16(data, intOffset) * 4
                        Dim byteItem(intItemLen - 1) As Byte
                        Array.Copy(data, intOffset, byteItem, 0, intItemLen)
                        intOffset += intItemLen
                        Dim objOne As New cEA.文字(byteItem)
                        ' The sub-items follow the 文字 column order set in InitializeControl: 时间轴,
                        ' 坐标, 字号, then dp.
                        Dim strSubItem() As String = {objOne.时间轴.ToString, objOne.坐标.ToString, CStr(objOne.字号), objOne.dp}
                        Dim li As New ListViewItem(strSubItem)
                        li.Tag = byteItem
                        .Items.Add(li)
                    Next
                    .Items.Item(0).Selected = True
                End If
                .AutoResizeColumns()
            End With
            '---------------------------------------------------------------------------------音乐
            With lvw2
                .Items.Clear()
                If oEA.itemcount(2) > 0 Then
                    Dim intOffset As Integer = oEA.itemoffset(2)
                    For i As Integer = 0 To oEA.itemcount(2) - 1
                        Dim intItemLen As Integer = BitConverter.ToUInt16(data, intOffset) * 4
                        Dim byteItem(intItemLen - 1) As Byte
                        Array.Copy(data, intOffset, byteItem, 0, intItemLen)
                        intOffset += intItemLen
                        Dim objOne As New cEA.音乐(byteItem)
                        ' A 时间轴 of 65535 is displayed as -1. RefreshItem applies the same rule, so
                        ' added and pasted records match loaded ones.
                        Dim strSubItem() As String = {If(objOne.时间轴 = 65535, -1, objOne.时间轴), mEA.音轨名(objOne.音轨)}
                        Dim li As New ListViewItem(strSubItem)
                        li.Tag = byteItem
                        .Items.Add(li)
                    Next
                    .Items.Item(0).Selected = True
                End If
                .AutoResizeColumns()
            End With

            ' Refresh, save and add become usable only once a resource has been parsed.
            ItemLoaded()
            Dim lvw As ListViewEx = TryCast(tab.SelectedTab.Controls.Item(0), ListViewEx)
            ' Selecting item 0 above raises ItemSelected, which updates the buttons and panel. An
            ' empty tab raises nothing, so the buttons of the current one and the panel of every
            ' empty one are cleared here.
            If lvw.Items.Count = 0 Then ItemSelectionCleared()
            For Each lvwTab As ListViewEx In {lvw0, lvw1, lvw2}
                If lvwTab.Items.Count = 0 Then frm动画.GetInfo(lvwTab)
            Next
        Else
            ' Nothing is selected in the outer list, so every list is cleared and every panel is
            ' told its list is empty.
            With lvw0
                .Items.Clear()
                .AutoResizeColumns()
            End With
            With lvw1
                .Items.Clear()
                .AutoResizeColumns()
            End With
            With lvw2
                .Items.Clear()
                .AutoResizeColumns()
            End With
            ItemLoaded(False)
            ItemSelectionCleared()
            With frm动画
                .GetInfo(lvw0)
                .GetInfo(lvw1)
                .GetInfo(lvw2)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Refresh, save and add are switched together, because each needs a loaded resource.
    ''' </summary>
    Sub ItemLoaded(Optional ByVal loaded As Boolean = True)
        btn刷新.Enabled = loaded
        btn保存.Enabled = loaded
        btn添加.Enabled = loaded
    End Sub

    ''' <summary>
    ''' A single handler serves all toolbar items and branches on which item raised the click.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As System.Windows.Forms.ToolStripItem, ByVal e As System.EventArgs) Handles btn刷新.Click, btn保存.Click, btn添加.ButtonClick, mnu插入.Click, btn删除.Click, btn复制.Click, btn粘贴.Click
        If sender Is btn刷新 Then
            LoadEA()
        ElseIf sender Is btn保存 Then
            Dim lvi As ListViewItem = frmLvw.lvw.SelectedItems.Item(0)
            Dim old(), bak() As Byte
            ' Picks the unsaved bytes with the same rule LoadEA uses, so the comparison is against
            ' what was loaded or last saved.
            If IsNumeric(lvi.Name) AndAlso lvi.Tag Is Nothing Then
                old = EVA.Item(lvi.Name).解压后数据
            Else
                old = lvi.Tag
            End If
            ' Output rebuilds the bytes from the current lists. If they equal the stored bytes,
            ' nothing is written back.
            bak = Output()
            If ArrayEqual(old, bak) Then
                MsgBox("未发现任何改动！", MsgBoxStyle.Exclamation, frmMain.Text)
            Else
                ' The Tag is set here, so later LoadEA calls read these bytes instead of EVA.
                lvi.Tag = bak
                frmLvw.RefreshItem()
                MsgBox("Item" + lvi.Text + "保存完毕！", MsgBoxStyle.Information, frmMain.Text)
            End If
            '---------------------------------------------------------------------------------添加
        ElseIf sender Is btn添加 Then
            Dim lvw As ListViewEx
            Dim lvi As ListViewItem
            Dim column() As String
            Select Case tab.SelectedIndex
                Case 0
                    lvw = lvw0
                    column = {"", "", ""}
                    lvi = New ListViewItem(column)
                    ' A template record. Its leading UInt16 of 2 gives 2 × 4 = 8 bytes, which is
                    ' its full length, as LoadEA and Output expect.
                    lvi.Tag = StrtoArray("02 00 00 00 FF FF 00 00")
                    If lvw.SelectedItems.Count > 0 Then
                        ' btn添加 places the new record just after the selection, or at the end when
                        ' nothing is selected.
                        Dim i As Integer = lvw.SelectedIndices(0) + 1
                        lvw.Items.Insert(i, lvi)
                    Else
                        lvw.Items.Add(lvi)
                    End If
                Case 1
                    lvw = lvw1
                    column = {"", "", "", ""}
                    lvi = New ListViewItem(column)
                    ' The leading 6 matches this template's 24 bytes (6 × 4).
                    lvi.Tag = StrtoArray("06 00 20 00 00 00 00 00 00 00 00 00 18 00 00 00 00 00 00 00 00 00 00 00")
                    If lvw.SelectedItems.Count > 0 Then
                        Dim i As Integer = lvw.SelectedIndices(0) + 1
                        lvw.Items.Insert(i, lvi)
                    Else
                        lvw.Items.Add(lvi)
                    End If
                Case 2
                    lvw = lvw2
                    column = {"", ""}
                    lvi = New ListViewItem(column)
                    lvi.Tag = StrtoArray("02 00 31 00 00 00 02 00")
                    If lvw.SelectedItems.Count > 0 Then
                        Dim i As Integer = lvw.SelectedIndices(0) + 1
                        lvw.Items.Insert(i, lvi)
                    Else
                        lvw.Items.Add(lvi)
                    End If
            End Select
            ' RefreshItem works on SelectedItems(0), so the new item must be selected first. That
            ' fills its blank columns from the template Tag.
            lvi.Selected = True
            RefreshItem()
        ElseIf sender Is mnu插入 Then
            Dim lvw As ListViewEx
            Dim lvi As ListViewItem
            Dim column() As String
            Select Case tab.SelectedIndex
                Case 0
                    lvw = lvw0
                    column = {"", "", ""}
                    lvi = New ListViewItem(column)
                    lvi.Tag = StrtoArray("02 00 00 00 FF FF 00 00")
                    If lvw.SelectedItems.Count > 0 Then
                        ' mnu插入 differs from btn添加 only here: it inserts at the selected index,
                        ' before the selected record.
                        Dim i As Integer = lvw.SelectedIndices(0)
                        lvw.Items.Insert(i, lvi)
                    Else
                        lvw.Items.Add(lvi)
                    End If
                Case 1
                    lvw = lvw1
                    column = {"", "", "", ""}
                    lvi = New ListViewItem(column)
                    lvi.Tag = StrtoArray("06 00 20 00 00 00 00 00 00 00 00 00 18 00 00 00 00 00 00 00 00 00 00 00")
                    If lvw.SelectedItems.Count > 0 Then
                        Dim i As Integer = lvw.SelectedIndices(0)
                        lvw.Items.Insert(i, lvi)
                    Else
                        lvw.Items.Add(lvi)
                    End If
                Case 2
                    lvw = lvw2
                    column = {"", ""}
                    lvi = New ListViewItem(column)
                    lvi.Tag = StrtoArray("02 00 31 00 00 00 02 00")
                    If lvw.SelectedItems.Count > 0 Then
                        Dim i As Integer = lvw.SelectedIndices(0)
                        lvw.Items.Insert(i, lvi)
                    Else
                        lvw.Items.Add(lvi)
                    End If
            End Select
            lvi.Selected = True
            RefreshItem()
            '---------------------------------------------------------------------------------删除
        ElseIf sender Is btn删除 Then
            Dim lvw As ListViewEx = TryCast(tab.SelectedTab.Controls.Item(0), ListViewEx)
            With lvw
                ' Assumes a selection, which holds because btn删除 is disabled by
                ' ItemSelectionCleared.
                Dim index As Integer = .SelectedIndices(0)
                .Items.RemoveAt(index)
                If lvw.Items.Count > 0 Then
                    ' Keeps the selection at the same position. With 3 items and index 2 deleted,
                    ' Count becomes 2 and index 1 is selected instead.
                    If lvw.Items.Count > index Then
                        .Items(index).Selected = True
                    Else
                        .Items(index - 1).Selected = True
                    End If
                Else
                    ' An empty list raises no selection event, so the buttons and panel are reset
                    ' here directly.
                    ItemSelectionCleared()
                    frm动画.GetInfo(lvw)
                End If
                .AutoResizeColumns()
            End With
            '---------------------------------------------------------------------------------复制
        ElseIf sender Is btn复制 Then
            Select Case tab.SelectedIndex
                Case 0
                    Dim lvi As ListViewItem = lvw0.SelectedItems.Item(0)
                    ' Each tab has its own copy slot, so a copied 图像 record can only be pasted on
                    ' tab 0. The Tag is assigned separately from Clone.
                    tmp图像 = lvi.Clone
                    tmp图像.Tag = lvi.Tag
                    btn粘贴.Enabled = True
                Case 1
                    Dim lvi As ListViewItem = lvw1.SelectedItems.Item(0)
                    tmp文字 = lvi.Clone
                    tmp文字.Tag = lvi.Tag
                    btn粘贴.Enabled = True
                Case 2
                    Dim lvi As ListViewItem = lvw2.SelectedItems.Item(0)
                    tmp音乐 = lvi.Clone
                    tmp音乐.Tag = lvi.Tag
                    btn粘贴.Enabled = True
            End Select
            '---------------------------------------------------------------------------------粘贴
        ElseIf sender Is btn粘贴 Then
            Select Case tab.SelectedIndex
                Case 0
                    Dim lvi As ListViewItem = lvw0.SelectedItems.Item(0)
                    ' Paste overwrites the selected record's bytes in place rather than inserting
                    ' a new one. The list is then re-parsed and the panel refreshed.
                    lvi.Tag = tmp图像.Tag
                    RefreshItem()
                    frm动画.GetInfo(lvw0)
                Case 1
                    Dim lvi As ListViewItem = lvw1.SelectedItems.Item(0)
                    lvi.Tag = tmp文字.Tag
                    RefreshItem()
                    frm动画.GetInfo(lvw1)
                Case 2
                    Dim lvi As ListViewItem = lvw2.SelectedItems.Item(0)
                    lvi.Tag = tmp音乐.Tag
                    RefreshItem()
                    frm动画.GetInfo(lvw2)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Re-parses the selected record's Tag on the current tab and rewrites all of its columns. Call
    ''' it after any change to that Tag.
    ''' </summary>
    Sub RefreshItem()
        Dim lvi As ListViewItem
        Select Case tab.SelectedIndex
            Case 0
                lvi = lvw0.SelectedItems.Item(0)
                With New cEA.图像(lvi.Tag)
                    lvi.Text = mEA.类型(.类型)
                    lvi.SubItems(1).Text = .时间轴.ToString
                    lvi.SubItems(2).Text = .描述
                End With
                lvw0.AutoResizeColumns()
            Case 1
                lvi = lvw1.SelectedItems.Item(0)
                With New cEA.文字(lvi.Tag)
                    lvi.Text = .时间轴.ToString
                    lvi.SubItems(1).Text = .坐标.ToString
                    lvi.SubItems(2).Text = .字号
                    lvi.SubItems(3).Text = .dp
                End With
                lvw1.AutoResizeColumns()
            Case 2
                lvi = lvw2.SelectedItems.Item(0)
                With New cEA.音乐(lvi.Tag)
                    lvi.Text = If(.时间轴 = &HFFFF, -1, .时间轴)
                    lvi.SubItems(1).Text = mEA.音轨名(.音轨)
                End With
                lvw2.AutoResizeColumns()
        End Select
    End Sub

    ''' <summary>
    ''' Builds the bytes that save compares and stores. Records are written in list order, and empty
    ''' sections are skipped.
    ''' </summary>
    Function Output() As Byte()
        Dim ms As New MemoryStream
        Dim bw As New BinaryWriter(ms)
        With bw
            ' The fixed 8-byte prefix. Bytes 4–5 are patched at the end with the total length.
            .Write(New Byte() {&H45, &H41, &H0, &H1, &H0, &H0, &H4, &H0})
            ' Counts at bytes 8, 10 and 12, a zero word at 14, then 16 zero bytes at 16–31 that
            ' are later patched with section offsets.
            .Write(CType(lvw0.Items.Count, UInt16))
            .Write(CType(lvw1.Items.Count, UInt16))
            .Write(CType(lvw2.Items.Count, UInt16))
            .Write(CType(0, UInt16))
            .Write(CType(0, Int64))
            .Write(CType(0, Int64))
            ' Section data starts right after the 32-byte header.
            Dim intTotalOffset As Integer = 32
            For i As Integer = 0 To 2
                Dim tp As TabPage = Me.tab.TabPages(i)
                Dim lvw As ListViewEx = TryCast(tp.Controls("lvw" & i), ListViewEx)
                If lvw.Items.Count > 0 Then
                    ' Back-patches the Int32 offset of section i at 16 + 4i. An empty section
                    ' keeps offset 0, and bytes 28–31 always stay zero.
                    ms.Position = 16 + 4 * i
                    .Write(intTotalOffset)
                    ' Returns to the end of the data written so far, so the sections follow one
                    ' another.
                    ms.Position = intTotalOffset
                    For j As Integer = 0 To lvw.Items.Count - 1
                        ' Tags are assumed to hold Byte arrays, as LoadEA and the templates set
                        ' them.
                        Dim bytItem() As Byte = lvw.Items.Item(j).Tag
                        .Write(bytItem)
                        intTotalOffset += bytItem.Length
                    Next
                End If
            Next
            ms.Position = 4
            ' Total length in 4-byte units. With 8-byte records, two in lvw0, none in lvw1 and one
            ' in lvw2, offsets 32 and 48 are written and the length is 56 / 4 = 14.
            .Write(CType(intTotalOffset / 4, UInt16))
            Return ms.ToArray
        End With
    End Function

    ''' <summary>
    ''' Shared by the three lists. It updates the buttons, sends the sending list to frm动画 and
    ''' returns focus to that list.
    ''' </summary>
    Private Sub lvw_ItemSelected(ByVal sender As ListViewEx, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvw0.ItemSelected, lvw1.ItemSelected, lvw2.ItemSelected
        ItemSelected()
        frm动画.GetInfo(sender)
        sender.Focus()
    End Sub

    ''' <summary>
    ''' Enables the selection-dependent buttons. Paste is enabled only if the current tab's copy
    ''' slot has been filled.
    ''' </summary>
    Sub ItemSelected()
        mnu插入.Enabled = True
        btn删除.Enabled = True
        btn复制.Enabled = True
        Select Case tab.SelectedIndex
            Case 0
                btn粘贴.Enabled = Not tmp图像 Is Nothing
            Case 1
                btn粘贴.Enabled = Not tmp文字 Is Nothing
            Case 2
                btn粘贴.Enabled = Not tmp音乐 Is Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Runs when a list's selection is cleared. It resets the buttons and tells frm动画 which list
    ''' changed.
    ''' </summary>
    Private Sub lvw_ItemSelectionCleared(ByVal sender As ListViewEx, ByVal e As System.EventArgs) Handles lvw0.ItemSelectionCleared, lvw1.ItemSelectionCleared, lvw2.ItemSelectionCleared
        ItemSelectionCleared()
        frm动画.GetInfo(sender)
    End Sub

    Sub ItemSelectionCleared()
        mnu插入.Enabled = False
        btn删除.Enabled = False
        btn复制.Enabled = False
        btn粘贴.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-evaluates the buttons for the newly shown list and shows only the frm动画 panel whose
    ''' number equals the tab index.
    ''' </summary>
    Private Sub tab_SelectedIndexChanged(ByVal sender As System.Windows.Forms.TabControl, ByVal e As System.EventArgs) Handles tab.SelectedIndexChanged
        If sender.SelectedIndex <> -1 Then
            Dim lvw As ListViewEx = TryCast(sender.SelectedTab.Controls.Item(0), ListViewEx)
            If lvw.SelectedItems.Count > 0 Then
                ItemSelected()
            Else
                ItemSelectionCleared()
            End If
            For i As Integer = 0 To 2
                ' The panels are looked up by the names "pnl0" to "pnl2".
                Dim pnl As Panel = TryCast(frm动画.Controls.Item("pnl" & i), Panel)
                pnl.Visible = (i = sender.SelectedIndex)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the lvw0 index of the record that type acts on for item i, or -1 if there is none.
    ''' Types 1–3 and 13 use i itself. Types 4–8 and 11–12 search backwards for the nearest earlier
    ''' record of a fixed base type.
    ''' </summary>
    Function GetImageSrc(ByVal type As Integer, ByVal i As Integer) As Integer
        If i >= 0 Then
            Select Case type
                Case 0
                    Return -1
                Case 1, 2, 3
                    Return i
                ' 4, 5 and 6 look for base types 1, 2 and 3.
                Case 4, 5, 6 '拉伸
                    Dim j As Integer = i - 1
                    Do While j >= 0
                        ' With types [1, 4, 2, 7] and a call of (7, 3), j = 2 holds type 2, which
                        ' equals 7 − 5, so the function returns 2.
                        If New cEA.图像(lvw0.Items(j).Tag).类型 = type - 3 Then
                            Return j
                        End If
                        j -= 1
                    Loop
                    Return -1
                ' 7 and 8 look for base types 2 and 3.
                Case 7, 8 '颜色
                    Dim j As Integer = i - 1
                    Do While j >= 0
                        If New cEA.图像(lvw0.Items(j).Tag).类型 = type - 5 Then
                            Return j
                        End If
                        j -= 1
                    Loop
                    Return -1
                Case 9, 10
                    Return -1
                Case 11, 12
                    ' 11 and 12 also look for base types 2 and 3.
                    Dim j As Integer = i - 1
                    Do While j >= 0
                        If New cEA.图像(lvw0.Items(j).Tag).类型 = type - 9 Then
                            Return j
                        End If
                        j -= 1
                    Loop
                    Return -1
                Case 13
                    Return i
                Case Else
                    Return -1
            End Select
        Else
            Return -1
        End If
    End Function

End Class
