''' <summary>
''' Edits the three kinds of animation entries listed on frmLvw动画: image steps in lvw0, text in lvw1
''' and music in lvw2. Each entry is a byte array held in the selected list item's Tag.
''' InitializeControl must run first to fill the choice lists. GetInfo then decodes the selected Tag
''' through the cEA record types into the tool-strip controls and enables or disables them. The save
''' buttons rebuild the bytes from those controls, store them back in the Tag, refresh the list item
''' and call GetInfo again, so the editors show what was actually stored. Changing the image type
''' combo decides which editors are visible, and overlay boxes on the pictures follow the source and
''' output rectangles.
''' </summary>
Friend Class frm动画
    ''' <summary>
    ''' Set to True only after InitializeControl has filled every choice list.
    ''' </summary>
    Friend ControlInitialized As Boolean

#Region "窗体控件"
#Region "窗体"
    Public Sub New()
        InitializeComponent()
        ' Parented here, before it has a handle: under Mono, re-parenting in Load loses the handle.
        ' A form must stop being top-level before it can be placed inside another control. Setting
        ' Parent first would throw.
        Me.TopLevel = False
        Me.Parent = frmLvw.split0.Panel2
        Me.Dock = DockStyle.Fill
    End Sub
#End Region

#Region "图像"
    ''' <summary>
    ''' Fills each choice list with "index-name" entries, so an item's position equals the numeric
    ''' value kept in the record. GetInfo and the save handlers rely on that when they copy
    ''' SelectedIndex to and from the bytes. The type combo cbo is the one list left without a
    ''' selection here; GetInfo sets it from the loaded entry.
    ''' </summary>
    Public Sub InitializeControl()
        With Me.cbo.Items
            .Clear()
            For i As Integer = 0 To UBound(s类型)
                .Add(i & "-" & 类型(i))
            Next
        End With

        With cboCGⅠ
            .Items.Clear()
            ' Offers 350 + EventBG8.itemcount entries, CG#0 up to CG#(349 + itemcount). The chosen
            ' index is passed to cBitmap.CG for the preview and saved as a UInt16.
            For i As Integer = 0 To 349 + EventBG8.itemcount
                .Items.Add("CG#" & i)
            Next
            .SelectedIndex = 0
        End With

        With cboCGⅡ
            .Items.Clear()
            For i As Integer = 0 To 349 + EventBG8.itemcount
                .Items.Add("CG#" & i)
            Next
            .SelectedIndex = 0
        End With

        With Me.cbo风格
            .Items.Clear()
            For i As Integer = 0 To UBound(s风格)
                .Items.Add(i & "-" & 风格(i))
            Next
            .SelectedIndex = 0
        End With

        With Me.cbo方向Ⅰ
            .Items.Clear()
            For i As Integer = 0 To UBound(s方向Ⅰ)
                .Items.Add(i & "-" & 方向Ⅰ(i))
            Next
            .SelectedIndex = 0
        End With

        With Me.cbo方向Ⅱ
            .Items.Clear()
            For i As Integer = 0 To UBound(s方向Ⅱ)
                .Items.Add(i & "-" & 方向Ⅱ(i))
            Next
            .SelectedIndex = 0
        End With

        With Me.txt淡入.Items
            .Clear()
            ' Both fade lists get the 22 styles 0 to 21, and Value 0 shows the first one.
            For i As Integer = 0 To 21
                .Add(i & "-" & 文字风格(i))
            Next
            txt淡入.Value = 0
        End With

        With Me.txt淡出.Items
            .Clear()
            For i As Integer = 0 To 21
                .Add(i & "-" & 文字风格(i))
            Next
            txt淡出.Value = 0
        End With

        With Me.cbo音乐.Items
            .Clear()
            ' Only 音轨名 entries 2 to 25 are offered, shown as 0 to 23, so combo index = track − 2.
            ' GetInfo subtracts 2 on load and the music save adds it back; for example, track 5
            ' appears as item 3.
            For i As Integer = 2 To 25
                .Add((i - 2) & "-" & 音轨名(i))
            Next
            ' Selecting item 0 after the clear fires cbo音乐_SelectedIndexChanged, which points the
            ' player at Track02.mp3.
            cbo音乐.SelectedIndex = 0
        End With

        ControlInitialized = True
    End Sub

    ''' <summary>
    ''' Takes one of frmLvw动画's three lists and fills the matching editor from its first selected
    ''' item, or disables that editor when nothing is selected; any other sender is ignored. The
    ''' refresh and save buttons here all end by calling it, so the editors always mirror the bytes
    ''' in the Tag.
    ''' </summary>
    Public Sub GetInfo(ByVal sender As ListViewEx)
        With frmLvw动画
            If sender Is .lvw0 Then
                If sender.SelectedItems.Count > 0 Then
                    btn刷新_图像.Enabled = True
                    btn保存_图像.Enabled = True
                    cbo.Enabled = True
                    txt时间轴_图像.Enabled = True
                    btn单色.Enabled = True
                    cboCGⅠ.Enabled = True
                    cboCGⅡ.Enabled = True
                    cbo风格.Enabled = True
                    txt矩形.Enabled = True
                    txt矩形Ⅰ.Enabled = True
                    txt矩形Ⅱ.Enabled = True
                    tab图像.Enabled = True

                    ' The Tag holds the raw record bytes; cEA.图像 parses them into the typed fields
                    ' read below.
                    Dim b() As Byte = sender.SelectedItems(0).Tag
                    With New cEA.图像(b)
                        ' Finds which lvw0 entry supplies the picture for this type and row.
                        ' GetImage must run here, before the rectangle and width editors below
                        ' read pic输入.Image.
                        Dim i As Integer = frmLvw动画.GetImageSrc(.类型, sender.SelectedIndices(0))
                        Me.GetImage(i)

                        ' The combo index equals the record's type value, the same rule the save
                        ' handler uses. Setting it fires cbo图像_SelectedIndexChanged, which shows
                        ' the editors this type needs.
                        cbo.SelectedIndex = .类型
                        Select Case .类型
                            Case cEA.类型.单色, cEA.类型.CGⅠ, cEA.类型.CGⅡ
                                Select Case .类型
                                    Case cEA.类型.单色
                                        btn单色.BackColor = .单色
                                        ' The text colour is the channel-wise complement of the
                                        ' swatch so the colour name stays readable; for example, a
                                        ' back colour of (200, 30, 0) gives (55, 225, 255).
                                        btn单色.ForeColor = Color.FromArgb(255 - .单色.R, 255 - .单色.G, 255 - .单色.B)
                                        btn单色.Text = btn单色.BackColor.Name
                                    Case cEA.类型.CGⅠ
                                        cboCGⅠ.SelectedIndex = .CG
                                    Case cEA.类型.CGⅡ
                                        cboCGⅡ.SelectedIndex = .CG
                                End Select
                                ' Static types open tab 0, and tab_SelectedIndexChanged then turns
                                ' ShowIn on for the rectangle editors.
                                tab图像.SelectedIndex = 0
                            Case Else
                                ' Every type outside the static group carries a timeline, so it is
                                ' loaded before the per-type fields.
                                txt时间轴_图像.时间轴 = .时间轴
                                Select Case .类型
                                    Case cEA.类型.Y轴移动
                                        cbo风格.SelectedIndex = .风格

                                        Dim rct0 As Rectangle = .dstRect0
                                        txt矩形.dstRect = rct0
                                        lbl输出Rect.Text = rct0.ToString
                                        tab图像.SelectedIndex = 1
                                    Case cEA.类型.摇镜头Ⅰ, cEA.类型.摇镜头Ⅱ
                                        cbo风格.SelectedIndex = .风格

                                        Dim src0 As Rectangle = .srcRect0
                                        Dim dst0 As Rectangle = .dstRect0
                                        With txt矩形Ⅰ
                                            ' MaximumSrc is called with the picture GetImage just
                                            ' loaded, before the rectangles are assigned. Every
                                            ' branch that fills txt矩形Ⅰ or txt矩形Ⅱ keeps this order.
                                            .MaximumSrc(pic输入.Image)
                                            .srcRect = src0
                                            .dstRect = dst0
                                        End With
                                        lbl输入RectⅠ.Text = src0.ToString
                                        lbl输出RectⅠ.Text = dst0.ToString
                                    Case cEA.类型.摇镜头ⅠandⅡ, cEA.类型.摇镜头ⅡandⅠ
                                        Dim src0 As Rectangle = .srcRect0
                                        Dim dst0 As Rectangle = .dstRect0
                                        With txt矩形Ⅰ
                                            .MaximumSrc(pic输入.Image)
                                            .srcRect = src0
                                            .dstRect = dst0
                                        End With
                                        lbl输入RectⅠ.Text = src0.ToString
                                        lbl输出RectⅠ.Text = dst0.ToString

                                        ' The second pair fills txt矩形Ⅱ and its labels the same way
                                        ' the first pair fills txt矩形Ⅰ.
                                        Dim src1 As Rectangle = .srcRect1
                                        Dim dst1 As Rectangle = .dstRect1
                                        With txt矩形Ⅱ
                                            .MaximumSrc(pic输入.Image)
                                            .srcRect = src1
                                            .dstRect = dst1
                                        End With
                                        lbl输入RectⅡ.Text = src1.ToString
                                        lbl输出RectⅡ.Text = dst1.ToString
                                    ' 放大 entries load nothing beyond the timeline set above.
                                    Case cEA.类型.放大Ⅰ, cEA.类型.放大Ⅱ
                                    Case cEA.类型.复制Ⅰ, cEA.类型.复制Ⅱ
                                        Dim src0 As Rectangle = .srcRect0
                                        Dim dst0 As Rectangle = .dstRect0
                                        With txt矩形Ⅰ
                                            .MaximumSrc(pic输入.Image)
                                            .srcRect = src0
                                            .dstRect = dst0
                                        End With
                                        lbl输入RectⅠ.Text = src0.ToString
                                        lbl输出RectⅠ.Text = dst0.ToString

                                        cbo方向Ⅰ.SelectedIndex = .方向

                                        ' Maximum is set before Value so the stored width is
                                        ' measured against this picture's limit, not the previous
                                        ' entry's. The limit is 640 with no picture, or else the
                                        ' longer side; for example, an 800×600 CG gives 800.
                                        Dim num0 As UInt16 = .宽度
                                        With num宽度
                                            If pic输入.Image Is Nothing Then
                                                .Maximum = 640
                                            Else
                                                .Maximum = Math.Max(pic输入.Image.Width, pic输入.Image.Height)
                                            End If
                                            .Value = num0
                                        End With
                                    Case cEA.类型.复制Ⅲ
                                        ' 复制Ⅲ reuses cboCGⅠ for its picture and uses cbo方向Ⅱ for
                                        ' its direction, whereas 复制Ⅰ and Ⅱ use cbo方向Ⅰ.
                                        cboCGⅠ.SelectedIndex = .CG
                                        tab图像.SelectedIndex = 0

                                        cbo方向Ⅱ.SelectedIndex = .方向

                                        Dim num0 As UInt16 = .宽度
                                        With num宽度
                                            If pic输入.Image Is Nothing Then
                                                .Maximum = 640
                                            Else
                                                .Maximum = Math.Max(pic输入.Image.Width, pic输入.Image.Height)
                                            End If
                                            .Value = num0
                                        End With
                                End Select
                        End Select
                    End With
                Else
                    btn刷新_图像.Enabled = False
                    btn保存_图像.Enabled = False
                    cbo.Enabled = False
                    txt时间轴_图像.Enabled = False
                    btn单色.Enabled = False
                    cboCGⅠ.Enabled = False
                    cboCGⅡ.Enabled = False
                    cbo风格.Enabled = False
                    txt矩形.Enabled = False
                    txt矩形Ⅰ.Enabled = False
                    txt矩形Ⅱ.Enabled = False
                    tab图像.Enabled = False

                    ' With nothing selected, the picture is cleared, the empty picture is still
                    ' passed to frmMain.ShowImageInfo, and every overlay box is hidden.
                    pic输入.Image = Nothing
                    frmMain.ShowImageInfo(pic输入.Image)
                    pic输入RectⅠ.Visible = False
                    pic输入RectⅡ.Visible = False
                    pic输出Rect.Visible = False
                    pic输出RectⅠ.Visible = False
                    pic输出RectⅡ.Visible = False
                End If
            ElseIf sender Is .lvw1 Then
                ' A selected text entry enables its editors and fills them through cEA.文字. With
                ' none selected, they are disabled and the text box is cleared.
                If sender.SelectedItems.Count > 0 Then
                    btn刷新_文字.Enabled = True
                    btn保存_文字.Enabled = True
                    txt时间轴_文字.Enabled = True
                    txt坐标.Enabled = True
                    num字号.Enabled = True
                    txt淡入.Enabled = True
                    txt淡出.Enabled = True
                    txt.Enabled = True

                    Dim b() As Byte = sender.SelectedItems(0).Tag
                    With New cEA.文字(b)
                        txt时间轴_文字.时间轴 = .时间轴

                        txt坐标.坐标 = .坐标
                        num字号.Value = .字号
                        txt淡入.风格 = .淡入
                        txt淡出.风格 = .淡出

                        txt.Font = New Font(Me.Font.FontFamily, num字号.Value)
                        ' Records store line breaks as LF only. The text box needs CRLF, and the
                        ' text save converts them back before encoding.
                        txt.Text = Replace(.dp, vbLf, vbCrLf)
                    End With
                Else
                    btn刷新_文字.Enabled = False
                    btn保存_文字.Enabled = False
                    txt时间轴_文字.Enabled = False
                    txt坐标.Enabled = False
                    num字号.Enabled = False
                    txt淡入.Enabled = False
                    txt淡出.Enabled = False
                    txt.Enabled = False
                    txt.Clear()
                End If
            ElseIf sender Is .lvw2 Then
                ' Music entries carry only a time and a track. With nothing selected, the player
                ' control is disabled along with the editors, which keep their last values.
                If sender.SelectedItems.Count > 0 Then
                    btn刷新_音乐.Enabled = True
                    btn保存_音乐.Enabled = True
                    num时间轴.Enabled = True
                    cbo音乐.Enabled = True
                    mp.Enabled = True

                    Dim b() As Byte = sender.SelectedItems(0).Tag
                    With New cEA.音乐(b)
                        num时间轴.Value = .时间轴
                        ' The stored track number minus 2 is the combo index. Setting it fires
                        ' cbo音乐_SelectedIndexChanged, which loads that track's file into the
                        ' player.
                        cbo音乐.SelectedIndex = .音轨 - 2
                    End With
                Else
                    btn刷新_音乐.Enabled = False
                    btn保存_音乐.Enabled = False
                    num时间轴.Enabled = False
                    cbo音乐.Enabled = False
                    mp.Enabled = False
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only solid-colour and CG entries, including 复制Ⅲ, produce an image. Any other type at index
    ''' i, or a negative i, leaves the input picture empty.
    ''' </summary>
    Public Sub GetImage(ByVal i As Integer)
        If i >= 0 Then
            ' i indexes the picture's source entry in lvw0, which need not be the selected row.
            Dim b() As Byte = frmLvw动画.lvw0.Items.Item(i).Tag
            With New cEA.图像(b)
                Select Case .类型
                    Case cEA.类型.单色
                        pic输入.Image = cBitmap.单色(.单色)
                    Case cEA.类型.CGⅠ, cEA.类型.CGⅡ, cEA.类型.复制Ⅲ
                        pic输入.Image = cBitmap.CG(.CG)
                    Case Else
                        pic输入.Image = Nothing
                End Select
            End With
        Else
            pic输入.Image = Nothing
        End If
        ' Runs even when the picture is empty, so the main window's image info always matches
        ' pic输入.
        frmMain.ShowImageInfo(pic输入.Image)
    End Sub

    ''' <summary>
    ''' When the pointer enters any image editor, focus moves to the image tool strip.
    ''' </summary>
    Private Sub tool图像_MouseEnter(sender As System.Windows.Forms.ToolStripItem, e As EventArgs) Handles btn刷新_图像.MouseEnter, btn保存_图像.MouseEnter, btn单色.MouseEnter, cbo.MouseEnter, cboCGⅠ.MouseEnter, cboCGⅡ.MouseEnter, cbo风格.MouseEnter, txt矩形.MouseEnter, txt矩形Ⅰ.MouseEnter, txt矩形Ⅱ.MouseEnter, txt时间轴_图像.MouseEnter
        Me.tool图像.Focus()
    End Sub

    ''' <summary>
    ''' Refresh rereads the selected lvw0 entry. Save encodes the editors into a new Tag. The colour
    ''' button opens a colour picker only when the type is solid colour.
    ''' </summary>
    Private Sub btn图像_Click(sender As System.Windows.Forms.ToolStripButton, e As EventArgs) Handles btn刷新_图像.Click, btn保存_图像.Click, btn单色.Click
        If sender Is btn刷新_图像 Then
            ' Unsaved edits are discarded, since the editors are refilled from the stored Tag.
            Me.GetInfo(frmLvw动画.lvw0)
        ElseIf sender Is btn保存_图像 Then
            With frmLvw动画
                ' typeBytes is written only by the branches that cover two types with one layout.
                ' In those branches the chosen index, not a fixed value, must go into the record.
                Dim typeBytes() As Byte = BitConverter.GetBytes(CUShort(cbo.SelectedIndex))
                Select Case cbo.SelectedIndex
                    Case 0
                        ' Type 0 is written as a fixed record with no editable fields.
                        .lvw0.SelectedItems.Item(0).Tag = mArray.StrtoArray("02 00 00 00 FF FF 00 00")
                    Case cEA.类型.单色
                        Dim colourBytes() As Byte = BitConverter.GetBytes(btn单色.BackColor.ToArgb)
                        ' The colour is appended as its 32-bit ARGB value, four bytes in the byte
                        ' order BitConverter uses on this machine.
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("03 00 01 00 FF FF 00 00"), colourBytes)
                    Case cEA.类型.CGⅠ
                        Dim cgBytes() As Byte = BitConverter.GetBytes(CUShort(cboCGⅠ.SelectedIndex))
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("02 00 02 00 FF FF"), cgBytes)
                    Case cEA.类型.CGⅡ
                        Dim cgBytes() As Byte = BitConverter.GetBytes(CUShort(cboCGⅡ.SelectedIndex))
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("02 00 03 00 FF FF"), cgBytes)
                    Case cEA.类型.Y轴移动
                        Dim timelineBytes() As Byte = txt时间轴_图像.时间轴.GetBytes
                        ' The style is converted from an Integer, so it takes four bytes, unlike
                        ' the UInt16 CG, direction and width fields.
                        Dim styleBytes() As Byte = BitConverter.GetBytes(cbo风格.SelectedIndex)
                        ' RectangletoArray receives the type index along with the rectangle, and
                        ' every branch passes cbo.SelectedIndex.
                        Dim dstBytes() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形.dstRect)
                        ' Field order is prefix, timeline, style, then output rectangle; after
                        ' RefreshItem, GetInfo reads them back through cEA.图像.
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("07 00 04 00"), timelineBytes, styleBytes, dstBytes)
                    Case cEA.类型.摇镜头Ⅰ, cEA.类型.摇镜头Ⅱ
                        Dim timelineBytes() As Byte = txt时间轴_图像.时间轴.GetBytes
                        Dim styleBytes() As Byte = BitConverter.GetBytes(cbo风格.SelectedIndex)
                        Dim srcBytes() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅰ.srcRect)
                        Dim dstBytes() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅰ.dstRect)
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("0B 00"), typeBytes, timelineBytes, styleBytes, srcBytes, dstBytes)
                    Case cEA.类型.摇镜头ⅠandⅡ, cEA.类型.摇镜头ⅡandⅠ
                        Dim timelineBytes() As Byte = txt时间轴_图像.时间轴.GetBytes
                        Dim srcBytesⅠ() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅰ.srcRect)
                        Dim dstBytesⅠ() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅰ.dstRect)
                        Dim srcBytesⅡ() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅱ.srcRect)
                        Dim dstBytesⅡ() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅱ.dstRect)
                        ' These records carry no style. Both rectangle pairs follow the timeline,
                        ' pair Ⅰ before pair Ⅱ, each with source before output.
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("12 00"), typeBytes, timelineBytes, srcBytesⅠ, dstBytesⅠ, srcBytesⅡ, dstBytesⅡ)
                    Case cEA.类型.复制Ⅰ, cEA.类型.复制Ⅱ
                        Dim timelineBytes() As Byte = txt时间轴_图像.时间轴.GetBytes
                        Dim directionBytes() As Byte = BitConverter.GetBytes(CUShort(cbo方向Ⅰ.SelectedIndex))
                        Dim widthBytes() As Byte = BitConverter.GetBytes(CUShort(num宽度.Value))
                        Dim srcBytes() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅰ.srcRect)
                        Dim dstBytes() As Byte = mArray.RectangletoArray(cbo.SelectedIndex, txt矩形Ⅰ.dstRect)
                        ' After the type come the timeline, direction and width as UInt16s, then
                        ' the source and output rectangles.
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("0B 00"), typeBytes, timelineBytes, directionBytes, widthBytes, srcBytes, dstBytes)
                    Case cEA.类型.复制Ⅲ
                        Dim timelineBytes() As Byte = txt时间轴_图像.时间轴.GetBytes
                        ' Packs the direction index into one Integer. Bits 0–1 stay in the low 16
                        ' bits and bits 2–3 move to bits 16–17, so the high half holds index \ 4.
                        ' For index 6: 6 And 3 = 2, 6 And 12 = 4, and 4 << 14 = 65536, giving
                        ' 65538. That is written as four bytes with low half 2 and high half 1.
                        Dim direction As Integer = (cbo方向Ⅱ.SelectedIndex And 3) + ((cbo方向Ⅱ.SelectedIndex And 12) << 14)
                        Dim directionBytes() As Byte = BitConverter.GetBytes(direction)
                        Dim widthBytes() As Byte = BitConverter.GetBytes(CUShort(num宽度.Value))
                        Dim cgBytes() As Byte = BitConverter.GetBytes(CUShort(cboCGⅠ.SelectedIndex))
                        ' This record has no rectangles; the picture comes from the CG index,
                        ' written last.
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("04 00 0D 00"), timelineBytes, directionBytes, widthBytes, cgBytes)
                    Case cEA.类型.继续动作
                        Dim timelineBytes() As Byte = txt时间轴_图像.时间轴.GetBytes
                        ' 继续动作 keeps only its timeline.
                        .lvw0.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("02 00 0E 00"), timelineBytes)
                    Case Else
                        ' Other types, 放大 among them, are not written. The message is shown, and
                        ' the Tag, the list and the editors stay as they were.
                        MsgBox("暂不支持该类型！", MsgBoxStyle.Exclamation, frmMain.Text)
                        Exit Sub
                End Select
                ' Refreshing before GetInfo makes the editors reload from the bytes just stored,
                ' so anything the encoding drops shows at once.
                .RefreshItem()
                Me.GetInfo(frmLvw动画.lvw0)
            End With
        ElseIf sender Is btn单色 Then
            Select Case cbo.SelectedIndex
                Case cEA.类型.单色
                    ' The picked colour only updates the swatch and the preview. It reaches the
                    ' Tag only when the save button is pressed.
                    With New ColorDialog
                        .AnyColor = True
                        .FullOpen = True
                        .Color = btn单色.BackColor
                        If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            btn单色.BackColor = .Color
                            btn单色.ForeColor = Color.FromArgb(255 - .Color.R, 255 - .Color.G, 255 - .Color.B)
                            btn单色.Text = btn单色.BackColor.Name
                            pic输入.Image = cBitmap.单色(btn单色.BackColor)
                        End If
                    End With
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Handles the type combo and both CG combos. For the type combo, it first sets which editors
    ''' and overlay boxes are visible, on every change. The preview work further down runs only
    ''' while the sender has focus.
    ''' </summary>
    Private Sub cbo图像_SelectedIndexChanged(sender As System.Windows.Forms.ToolStripComboBox, e As EventArgs) Handles cbo.SelectedIndexChanged, cboCGⅠ.SelectedIndexChanged, cboCGⅡ.SelectedIndexChanged
        If sender Is cbo Then
            Select Case sender.SelectedIndex
                ' Indices 0 to 3 hide every timeline, rectangle, direction and width editor and
                ' all overlays; within that range, only the colour button or one CG combo is
                ' shown.
                Case 0 To 3
                    lbl时间轴_图像.Visible = False
                    txt时间轴_图像.Visible = False
                    cbo风格.Visible = False
                    lbl矩形Ⅰ.Visible = False
                    txt矩形.Visible = False
                    txt矩形Ⅰ.Visible = False
                    lbl矩形Ⅱ.Visible = False
                    txt矩形Ⅱ.Visible = False
                    cbo方向Ⅰ.Visible = False
                    cbo方向Ⅱ.Visible = False
                    lbl宽度.Visible = False
                    num宽度.Visible = False
                    pic输入RectⅠ.Visible = False
                    pic输入RectⅡ.Visible = False
                    pic输出Rect.Visible = False
                    pic输出RectⅠ.Visible = False
                    pic输出RectⅡ.Visible = False
                    Select Case sender.SelectedIndex
                        Case 0
                            btn单色.Visible = False
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                        Case cEA.类型.单色
                            btn单色.Visible = True
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                        Case cEA.类型.CGⅠ
                            btn单色.Visible = False
                            cboCGⅠ.Visible = True
                            cboCGⅡ.Visible = False
                        Case cEA.类型.CGⅡ
                            btn单色.Visible = False
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = True
                    End Select
                Case Else
                    ' Every other index shows the timeline editor and hides the colour button. The
                    ' inner cases then pick their own editors, and unlisted types hide all the
                    ' rest.
                    lbl时间轴_图像.Visible = True
                    txt时间轴_图像.Visible = True
                    btn单色.Visible = False
                    Select Case sender.SelectedIndex
                        Case cEA.类型.Y轴移动
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                            cbo风格.Visible = True
                            lbl矩形Ⅰ.Visible = True
                            txt矩形.Visible = True
                            txt矩形Ⅰ.Visible = False
                            lbl矩形Ⅱ.Visible = False
                            txt矩形Ⅱ.Visible = False
                            cbo方向Ⅰ.Visible = False
                            cbo方向Ⅱ.Visible = False
                            lbl宽度.Visible = False
                            num宽度.Visible = False
                            pic输入RectⅠ.Visible = False
                            pic输入RectⅡ.Visible = False
                            ' Y轴移动 uses the single-rectangle editor txt矩形 with only an output box,
                            ' pic输出Rect.
                            pic输出Rect.Visible = True
                            pic输出RectⅠ.Visible = False
                            pic输出RectⅡ.Visible = False
                        Case cEA.类型.摇镜头Ⅰ, cEA.类型.摇镜头Ⅱ
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                            cbo风格.Visible = True
                            lbl矩形Ⅰ.Visible = True
                            txt矩形.Visible = False
                            txt矩形Ⅰ.Visible = True
                            lbl矩形Ⅱ.Visible = False
                            txt矩形Ⅱ.Visible = False
                            cbo方向Ⅰ.Visible = False
                            cbo方向Ⅱ.Visible = False
                            lbl宽度.Visible = False
                            num宽度.Visible = False
                            pic输入RectⅠ.Visible = True
                            pic输入RectⅡ.Visible = False
                            pic输出Rect.Visible = False
                            pic输出RectⅠ.Visible = True
                            pic输出RectⅡ.Visible = False
                        Case cEA.类型.摇镜头ⅠandⅡ, cEA.类型.摇镜头ⅡandⅠ
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                            cbo风格.Visible = False
                            lbl矩形Ⅰ.Visible = True
                            txt矩形.Visible = False
                            txt矩形Ⅰ.Visible = True
                            lbl矩形Ⅱ.Visible = True
                            txt矩形Ⅱ.Visible = True
                            cbo方向Ⅰ.Visible = False
                            cbo方向Ⅱ.Visible = False
                            lbl宽度.Visible = False
                            num宽度.Visible = False
                            pic输入RectⅠ.Visible = True
                            pic输入RectⅡ.Visible = True
                            pic输出Rect.Visible = False
                            pic输出RectⅠ.Visible = True
                            pic输出RectⅡ.Visible = True
                        Case cEA.类型.放大Ⅰ, cEA.类型.放大Ⅱ
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                            cbo风格.Visible = False
                            lbl矩形Ⅰ.Visible = False
                            txt矩形.Visible = False
                            txt矩形Ⅰ.Visible = False
                            lbl矩形Ⅱ.Visible = False
                            txt矩形Ⅱ.Visible = False
                            cbo方向Ⅰ.Visible = False
                            cbo方向Ⅱ.Visible = False
                            lbl宽度.Visible = False
                            num宽度.Visible = False
                            pic输入RectⅠ.Visible = False
                            pic输入RectⅡ.Visible = False
                            pic输出Rect.Visible = False
                            pic输出RectⅠ.Visible = False
                            pic输出RectⅡ.Visible = False
                        Case cEA.类型.复制Ⅰ, cEA.类型.复制Ⅱ
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                            cbo风格.Visible = False
                            lbl矩形Ⅰ.Visible = True
                            txt矩形.Visible = False
                            txt矩形Ⅰ.Visible = True
                            lbl矩形Ⅱ.Visible = False
                            txt矩形Ⅱ.Visible = False
                            cbo方向Ⅰ.Visible = True
                            cbo方向Ⅱ.Visible = False
                            lbl宽度.Visible = True
                            num宽度.Visible = True
                            pic输入RectⅠ.Visible = True
                            pic输入RectⅡ.Visible = False
                            pic输出Rect.Visible = False
                            pic输出RectⅠ.Visible = True
                            pic输出RectⅡ.Visible = False
                        ' 复制Ⅲ shows cboCGⅠ for its picture and cbo方向Ⅱ, with no rectangle editors
                        ' or overlays.
                        Case cEA.类型.复制Ⅲ
                            cboCGⅠ.Visible = True
                            cboCGⅡ.Visible = False
                            cbo风格.Visible = False
                            lbl矩形Ⅰ.Visible = False
                            txt矩形.Visible = False
                            txt矩形Ⅰ.Visible = False
                            lbl矩形Ⅱ.Visible = False
                            txt矩形Ⅱ.Visible = False
                            cbo方向Ⅰ.Visible = False
                            cbo方向Ⅱ.Visible = True
                            lbl宽度.Visible = True
                            num宽度.Visible = True
                            pic输入RectⅠ.Visible = False
                            pic输入RectⅡ.Visible = False
                            pic输出Rect.Visible = False
                            pic输出RectⅠ.Visible = False
                            pic输出RectⅡ.Visible = False
                        Case Else
                            cboCGⅠ.Visible = False
                            cboCGⅡ.Visible = False
                            cbo风格.Visible = False
                            lbl矩形Ⅰ.Visible = False
                            txt矩形.Visible = False
                            txt矩形Ⅰ.Visible = False
                            lbl矩形Ⅱ.Visible = False
                            txt矩形Ⅱ.Visible = False
                            cbo方向Ⅰ.Visible = False
                            cbo方向Ⅱ.Visible = False
                            lbl宽度.Visible = False
                            num宽度.Visible = False
                            pic输入RectⅠ.Visible = False
                            pic输入RectⅡ.Visible = False
                            pic输出Rect.Visible = False
                            pic输出RectⅠ.Visible = False
                            pic输出RectⅡ.Visible = False
                    End Select
            End Select
        End If

        ' Selections made from code while the combo lacks focus, as in GetInfo, stop here; GetInfo
        ' loads the picture and rectangles itself.
        If sender.Focused Then
            If sender Is cbo Then
                With frmLvw动画
                    Dim i As Integer
                    Select Case sender.SelectedIndex
                        Case cEA.类型.单色
                            ' Choosing a static type builds the preview from the current colour or
                            ' CG choice, not from any stored record, and opens tab 0.
                            pic输入.Image = cBitmap.单色(btn单色.BackColor)
                            frmMain.ShowImageInfo(pic输入.Image)
                            tab图像.SelectedIndex = 0
                        Case cEA.类型.CGⅠ
                            pic输入.Image = cBitmap.CG(cboCGⅠ.SelectedIndex)
                            frmMain.ShowImageInfo(pic输入.Image)
                            tab图像.SelectedIndex = 0
                        Case cEA.类型.CGⅡ
                            pic输入.Image = cBitmap.CG(cboCGⅡ.SelectedIndex)
                            frmMain.ShowImageInfo(pic输入.Image)
                            tab图像.SelectedIndex = 0
                        Case cEA.类型.复制Ⅲ
                            pic输入.Image = cBitmap.CG(cboCGⅠ.SelectedIndex)
                            frmMain.ShowImageInfo(pic输入.Image)
                            tab图像.SelectedIndex = 0
                            With num宽度
                                If pic输入.Image Is Nothing Then
                                    .Maximum = 640
                                Else
                                    .Maximum = Math.Max(pic输入.Image.Width, pic输入.Image.Height)
                                End If
                            End With
                        Case Else
                            ' Animated types take their picture from the source entry for the
                            ' selected lvw0 row; a negative result leaves the preview empty.
                            i = .GetImageSrc(sender.SelectedIndex, .lvw0.SelectedIndices(0))
                            Me.GetImage(i)
                            Select Case sender.SelectedIndex
                                Case cEA.类型.Y轴移动
                                    ' Calling the rectangle handlers repositions the overlay boxes
                                    ' for the newly shown editors without changing their values.
                                    Call Me.dstRectChanged(txt矩形)
                                    tab图像.SelectedIndex = 1
                                Case cEA.类型.摇镜头Ⅰ, cEA.类型.摇镜头Ⅱ
                                    Call Me.srcRectChanged(txt矩形Ⅰ)
                                    Call Me.dstRectChanged(txt矩形Ⅰ)
                                Case cEA.类型.摇镜头ⅠandⅡ, cEA.类型.摇镜头ⅡandⅠ
                                    Call Me.srcRectChanged(txt矩形Ⅰ)
                                    Call Me.srcRectChanged(txt矩形Ⅱ)
                                    Call Me.dstRectChanged(txt矩形Ⅰ)
                                    Call Me.dstRectChanged(txt矩形Ⅱ)
                                ' 复制Ⅰ and Ⅱ also reset the width limit to the new picture's longer
                                ' side, or 640 when it is empty.
                                Case cEA.类型.复制Ⅰ, cEA.类型.复制Ⅱ
                                    Call Me.srcRectChanged(txt矩形Ⅰ)
                                    Call Me.dstRectChanged(txt矩形Ⅰ)
                                    With num宽度
                                        If pic输入.Image Is Nothing Then
                                            .Maximum = 640
                                        Else
                                            .Maximum = Math.Max(pic输入.Image.Width, pic输入.Image.Height)
                                        End If
                                    End With
                            End Select
                    End Select
                    ' Focus is returned to the type combo after the preview work.
                    sender.Focus()
                End With
            ElseIf sender Is cboCGⅠ Then
                ' A CG choice repaints the preview only when the type combo shows a type that uses
                ' that combo; otherwise the choice waits until it is saved or the type changes.
                Select Case cbo.SelectedIndex
                    Case cEA.类型.CGⅠ
                        pic输入.Image = cBitmap.CG(sender.SelectedIndex)
                        frmMain.ShowImageInfo(pic输入.Image)
                    Case cEA.类型.复制Ⅲ
                        pic输入.Image = cBitmap.CG(sender.SelectedIndex)
                        frmMain.ShowImageInfo(pic输入.Image)
                        ' 复制Ⅲ's width limit follows the newly chosen CG's longer side, or 640 when
                        ' the picture is empty.
                        With num宽度
                            If pic输入.Image Is Nothing Then
                                .Maximum = 640
                            Else
                                .Maximum = Math.Max(pic输入.Image.Width, pic输入.Image.Height)
                            End If
                        End With
                End Select
            ElseIf sender Is cboCGⅡ Then
                Select Case cbo.SelectedIndex
                    Case cEA.类型.CGⅡ
                        pic输入.Image = cBitmap.CG(sender.SelectedIndex)
                        frmMain.ShowImageInfo(pic输入.Image)
                End Select
            End If
        End If
    End Sub

    Private Sub txt_srcRectChanged(sender As ToolStripTextBoxRectangle, e As EventArgs) Handles txt矩形Ⅰ.srcRectChanged, txt矩形Ⅱ.srcRectChanged
        Call Me.srcRectChanged(sender)
    End Sub

    ''' <summary>
    ''' Moves the input overlay for txt矩形Ⅰ or txt矩形Ⅱ onto its source rectangle, in pic输入
    ''' coordinates, and updates its label. The other input overlay is also invalidated: the Ⅰ
    ''' branch does so only while Ⅱ is visible, the Ⅱ branch always.
    ''' </summary>
    Public Sub srcRectChanged(ByVal txt As ToolStripTextBoxRectangle)
        Dim rct0 As Rectangle = txt.srcRect
        If txt Is txt矩形Ⅰ Then
            With pic输入RectⅠ
                .Location = rct0.Location
                .Size = rct0.Size
                .Invalidate()
            End With
            lbl输入RectⅠ.Text = rct0.ToString
            With pic输入RectⅡ
                If .Visible Then .Invalidate()
            End With
        ElseIf txt Is txt矩形Ⅱ Then
            With pic输入RectⅡ
                .Location = rct0.Location
                .Size = rct0.Size
                .Invalidate()
            End With
            lbl输入RectⅡ.Text = rct0.ToString
            With pic输入RectⅠ
                .Invalidate()
            End With
        End If
    End Sub

    Private Sub txt_dstRectChanged(sender As System.Windows.Forms.ToolStripControlHost, e As EventArgs) Handles txt矩形.dstRectChanged, txt矩形Ⅰ.dstRectChanged, txt矩形Ⅱ.dstRectChanged
        Call Me.dstRectChanged(sender)
    End Sub

    ''' <summary>
    ''' Takes a ToolStripControlHost because txt矩形 is handled here as well as the two
    ''' ToolStripTextBoxRectangle editors. txt矩形's dstRect is read directly, the others' through
    ''' TryCast.
    ''' </summary>
    Public Sub dstRectChanged(ByVal txt As System.Windows.Forms.ToolStripControlHost)
        If txt Is txt矩形 Then
            Dim rct0 As Rectangle = txt矩形.dstRect
            With pic输出Rect
                Dim pt As Point = rct0.Location
                ' When exe is set and the selected row of frmLvw.lvw is below i扩展.开场动画编号, the box
                ' is drawn 16 pixels right of and below the stored point; for example, (100, 40)
                ' appears at (116, 56). The label still shows the stored rectangle.
                If Not exe Is Nothing AndAlso frmLvw.lvw.SelectedItems.Count > 0 AndAlso frmLvw.lvw.SelectedIndices(0) < i扩展.开场动画编号 Then pt.Offset(16, 16)
                .Location = pt
                .Size = rct0.Size
                .Invalidate()
            End With
            lbl输出Rect.Text = rct0.ToString
        Else
            Dim rct0 As Rectangle = TryCast(txt, ToolStripTextBoxRectangle).dstRect
            If txt Is txt矩形Ⅰ Then
                With pic输出RectⅠ
                    Dim pt As Point = rct0.Location
                    If Not exe Is Nothing AndAlso frmLvw.lvw.SelectedItems.Count > 0 AndAlso frmLvw.lvw.SelectedIndices(0) < i扩展.开场动画编号 Then pt.Offset(16, 16)
                    .Location = pt
                    .Size = rct0.Size
                    .Invalidate()
                End With
                lbl输出RectⅠ.Text = rct0.ToString
                With pic输出RectⅡ
                    If .Visible Then .Invalidate()
                End With
            ElseIf txt Is txt矩形Ⅱ Then
                With pic输出RectⅡ
                    Dim pt As Point = rct0.Location
                    If Not exe Is Nothing AndAlso frmLvw.lvw.SelectedItems.Count > 0 AndAlso frmLvw.lvw.SelectedIndices(0) < i扩展.开场动画编号 Then pt.Offset(16, 16)
                    .Location = pt
                    .Size = rct0.Size
                    .Invalidate()
                End With
                lbl输出RectⅡ.Text = rct0.ToString
                With pic输出RectⅠ
                    .Invalidate()
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tab 0 turns ShowIn on for all three rectangle editors and tab 1 turns it off. GetInfo
    ''' selects tab 0 for static and 复制Ⅲ entries and tab 1 for Y轴移动.
    ''' </summary>
    Private Sub tab_SelectedIndexChanged(sender As System.Windows.Forms.TabControl, e As EventArgs) Handles tab图像.SelectedIndexChanged
        If sender Is tab图像 Then
            Select Case sender.SelectedIndex
                Case 0
                    txt矩形.ShowIn = True
                    txt矩形Ⅰ.ShowIn = True
                    txt矩形Ⅱ.ShowIn = True
                Case 1
                    txt矩形.ShowIn = False
                    txt矩形Ⅰ.ShowIn = False
                    txt矩形Ⅱ.ShowIn = False
            End Select
        End If
    End Sub
#End Region

#Region "文字"
    Private Sub num_ValueChanged(sender As ToolStripNumericUpDown, e As EventArgs) Handles num字号.ValueChanged
        If sender Is num字号 Then
            ' Rebuilds the text box font in this form's family at the chosen size, so the editor
            ' previews the stored size.
            txt.Font = New Font(Me.Font.FontFamily, num字号.Value)
        End If
    End Sub

    Private Sub btn文字_Click(sender As System.Windows.Forms.ToolStripButton, e As EventArgs) Handles btn刷新_文字.Click, btn保存_文字.Click
        If sender Is btn刷新_文字 Then
            Me.GetInfo(frmLvw动画.lvw1)
        ElseIf sender Is btn保存_文字 Then
            With frmLvw动画
                ' The text record is rebuilt from scratch: a count, two fixed bytes, timeline,
                ' point, size as UInt16, fade-in and fade-out styles, two zero bytes, then the
                ' encoded text.
                Dim timelineBytes() As Byte = txt时间轴_文字.时间轴.GetBytes
                Dim pointBytes() As Byte = txt坐标.GetBytes
                Dim sizeBytes() As Byte = BitConverter.GetBytes(CUShort(num字号.Value))
                Dim fadeInBytes() As Byte = txt淡入.风格.GetBytes
                Dim fadeOutBytes() As Byte = txt淡出.风格.GetBytes
                Dim content As String = Replace(txt.Text, vbCrLf, vbLf)
                Dim l As Integer = mChar.编码长度(content)
                ' Rounds the encoded length up to a multiple of 4, and 编码 is asked for that many
                ' bytes.
                If l Mod 4 > 0 Then l = (l \ 4 + 1) * 4
                Dim textBytes() As Byte = mChar.编码(content, l)
                ' The leading UInt16 is 6 plus the padded text length in 4-byte units; because l
                ' is a multiple of 4, l / 4 is whole. For example, a 10-byte encoding pads to 12
                ' and gives 6 + 3 = 9.
                Dim countBytes() As Byte = BitConverter.GetBytes(CUShort(6 + l / 4))
                .lvw1.SelectedItems.Item(0).Tag = mArray.ArrayCombine(countBytes, mArray.StrtoArray("20 00"), timelineBytes, pointBytes, sizeBytes, fadeInBytes, fadeOutBytes, mArray.StrtoArray("00 00"), textBytes)
                .RefreshItem()
                Me.GetInfo(frmLvw动画.lvw1)
            End With
        End If
    End Sub
#End Region

#Region "音乐"
    Private Sub cbo音乐_SelectedIndexChanged(sender As System.Windows.Forms.ToolStripComboBox, e As EventArgs) Handles cbo音乐.SelectedIndexChanged
        If sender Is cbo音乐 Then
            ' Builds the path under the parent of GamePath from Sound\Track plus the two-digit
            ' track number, so index 0 loads Track02.mp3 and index 23 loads Track25.mp3.
            mp.Music = IO.Directory.GetParent(GamePath).FullName & "\Sound\Track" & String.Format("{0:d2}", sender.SelectedIndex + 2) & ".mp3"
        End If
    End Sub

    Private Sub btn音乐_Click(sender As System.Windows.Forms.ToolStripButton, e As EventArgs) Handles btn刷新_音乐.Click, btn保存_音乐.Click
        If sender Is btn刷新_音乐 Then
            Me.GetInfo(frmLvw动画.lvw2)
        ElseIf sender Is btn保存_音乐 Then
            With frmLvw动画
                ' The record holds the fixed prefix, the time as a UInt16 and the track number as
                ' a UInt16, the combo index plus 2.
                Dim timeBytes() As Byte = BitConverter.GetBytes(CUShort(num时间轴.Value))
                Dim trackBytes() As Byte = BitConverter.GetBytes(CUShort(cbo音乐.SelectedIndex + 2))
                .lvw2.SelectedItems.Item(0).Tag = mArray.ArrayCombine(mArray.StrtoArray("02 00 31 00"), timeBytes, trackBytes)
                .RefreshItem()
                Me.GetInfo(frmLvw动画.lvw2)
            End With
        End If
    End Sub
#End Region
#End Region
End Class
