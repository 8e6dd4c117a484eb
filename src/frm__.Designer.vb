<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm动画
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnl0 = New System.Windows.Forms.Panel
        Me.tab图像 = New CalneNex.TabControlEx
        Me.tab输入 = New System.Windows.Forms.TabPage
        Me.pic输入 = New System.Windows.Forms.PictureBox
        Me.pic输入RectⅠ = New CalneNex.PictureBoxEx
        Me.lbl输入RectⅠ = New System.Windows.Forms.Label
        Me.pic输入RectⅡ = New CalneNex.PictureBoxEx
        Me.lbl输入RectⅡ = New System.Windows.Forms.Label
        Me.tab输出 = New System.Windows.Forms.TabPage
        Me.pic输出 = New System.Windows.Forms.PictureBox
        Me.pic输出Rect = New CalneNex.PictureBoxEx
        Me.lbl输出Rect = New System.Windows.Forms.Label
        Me.pic输出RectⅠ = New CalneNex.PictureBoxEx
        Me.lbl输出RectⅠ = New System.Windows.Forms.Label
        Me.pic输出RectⅡ = New CalneNex.PictureBoxEx
        Me.lbl输出RectⅡ = New System.Windows.Forms.Label
        Me.tool图像 = New System.Windows.Forms.ToolStrip
        Me.btn刷新_图像 = New System.Windows.Forms.ToolStripButton
        Me.btn保存_图像 = New System.Windows.Forms.ToolStripButton
        Me.sep图像 = New System.Windows.Forms.ToolStripSeparator
        Me.cbo = New System.Windows.Forms.ToolStripComboBox
        Me.lbl时间轴_图像 = New System.Windows.Forms.ToolStripLabel
        Me.txt时间轴_图像 = New CalneNex.ToolStripTextBoxTimeline
        Me.btn单色 = New CalneNex.ToolStripButtonEx
        Me.cboCGⅠ = New System.Windows.Forms.ToolStripComboBox
        Me.cboCGⅡ = New System.Windows.Forms.ToolStripComboBox
        Me.cbo风格 = New System.Windows.Forms.ToolStripComboBox
        Me.lbl矩形Ⅰ = New System.Windows.Forms.ToolStripLabel
        Me.txt矩形 = New CalneNex.ToolStripTextBoxRectangle
        Me.txt矩形Ⅰ = New CalneNex.ToolStripTextBoxRectangle
        Me.lbl矩形Ⅱ = New System.Windows.Forms.ToolStripLabel
        Me.txt矩形Ⅱ = New CalneNex.ToolStripTextBoxRectangle
        Me.cbo方向Ⅰ = New System.Windows.Forms.ToolStripComboBox
        Me.cbo方向Ⅱ = New System.Windows.Forms.ToolStripComboBox
        Me.lbl宽度 = New System.Windows.Forms.ToolStripLabel
        Me.num宽度 = New CalneNex.ToolStripNumericUpDown
        Me.pnl1 = New System.Windows.Forms.Panel
        Me.txt = New System.Windows.Forms.TextBox
        Me.tool文字 = New System.Windows.Forms.ToolStrip
        Me.btn刷新_文字 = New System.Windows.Forms.ToolStripButton
        Me.btn保存_文字 = New System.Windows.Forms.ToolStripButton
        Me.sep文字 = New System.Windows.Forms.ToolStripSeparator
        Me.lbl时间轴_文字 = New System.Windows.Forms.ToolStripLabel
        Me.txt时间轴_文字 = New CalneNex.ToolStripTextBoxTimeline
        Me.lbl坐标 = New System.Windows.Forms.ToolStripLabel
        Me.txt坐标 = New CalneNex.ToolStripTextBoxPoint
        Me.lbl字号 = New System.Windows.Forms.ToolStripLabel
        Me.num字号 = New CalneNex.ToolStripNumericUpDown
        Me.lbl淡入 = New System.Windows.Forms.ToolStripLabel
        Me.txt淡入 = New CalneNex.ToolStripTextBoxStyle
        Me.lbl淡出 = New System.Windows.Forms.ToolStripLabel
        Me.txt淡出 = New CalneNex.ToolStripTextBoxStyle
        Me.pnl2 = New System.Windows.Forms.Panel
        Me.tool音乐 = New System.Windows.Forms.ToolStrip
        Me.btn刷新_音乐 = New System.Windows.Forms.ToolStripButton
        Me.btn保存_音乐 = New System.Windows.Forms.ToolStripButton
        Me.sep音乐 = New System.Windows.Forms.ToolStripSeparator
        Me.lbl时间轴_音乐 = New System.Windows.Forms.ToolStripLabel
        Me.num时间轴 = New CalneNex.ToolStripNumericUpDown
        Me.cbo音乐 = New System.Windows.Forms.ToolStripComboBox
        Me.mp = New CalneNex.ToolStripMediaPlayer
        Me.pnl0.SuspendLayout()
        Me.tab图像.SuspendLayout()
        Me.tab输入.SuspendLayout()
        CType(Me.pic输入, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pic输入.SuspendLayout()
        CType(Me.pic输入RectⅠ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pic输入RectⅠ.SuspendLayout()
        CType(Me.pic输入RectⅡ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pic输入RectⅡ.SuspendLayout()
        Me.tab输出.SuspendLayout()
        CType(Me.pic输出, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pic输出.SuspendLayout()
        CType(Me.pic输出Rect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pic输出Rect.SuspendLayout()
        CType(Me.pic输出RectⅠ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pic输出RectⅠ.SuspendLayout()
        CType(Me.pic输出RectⅡ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pic输出RectⅡ.SuspendLayout()
        Me.tool图像.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.tool文字.SuspendLayout()
        Me.pnl2.SuspendLayout()
        Me.tool音乐.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl0
        '
        Me.pnl0.Controls.Add(Me.tab图像)
        Me.pnl0.Controls.Add(Me.tool图像)
        Me.pnl0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl0.Location = New System.Drawing.Point(0, 0)
        Me.pnl0.Name = "pnl0"
        Me.pnl0.Size = New System.Drawing.Size(800, 600)
        Me.pnl0.TabIndex = 0
        '
        'tab图像
        '
        Me.tab图像.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.tab图像.Controls.Add(Me.tab输入)
        Me.tab图像.Controls.Add(Me.tab输出)
        Me.tab图像.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab图像.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tab图像.Location = New System.Drawing.Point(0, 25)
        Me.tab图像.Multiline = True
        Me.tab图像.Name = "tab图像"
        Me.tab图像.SelectedIndex = 0
        Me.tab图像.Size = New System.Drawing.Size(800, 575)
        Me.tab图像.TabIndex = 1
        '
        'tab输入
        '
        Me.tab输入.AutoScroll = True
        Me.tab输入.BackColor = System.Drawing.SystemColors.Control
        Me.tab输入.Controls.Add(Me.pic输入)
        Me.tab输入.Location = New System.Drawing.Point(22, 4)
        Me.tab输入.Name = "tab输入"
        Me.tab输入.Size = New System.Drawing.Size(774, 567)
        Me.tab输入.TabIndex = 0
        Me.tab输入.Text = "输入"
        '
        'pic输入
        '
        Me.pic输入.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic输入.Controls.Add(Me.pic输入RectⅠ)
        Me.pic输入.Controls.Add(Me.pic输入RectⅡ)
        Me.pic输入.Location = New System.Drawing.Point(0, 0)
        Me.pic输入.Name = "pic输入"
        Me.pic输入.Size = New System.Drawing.Size(640, 480)
        Me.pic输入.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic输入.TabIndex = 0
        Me.pic输入.TabStop = False
        '
        'pic输入RectⅠ
        '
        Me.pic输入RectⅠ.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pic输入RectⅠ.BackgroundImage = My.Resources.Resources.img_1st
        Me.pic输入RectⅠ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic输入RectⅠ.Controls.Add(Me.lbl输入RectⅠ)
        Me.pic输入RectⅠ.Location = New System.Drawing.Point(5, 5)
        Me.pic输入RectⅠ.Name = "pic输入RectⅠ"
        Me.pic输入RectⅠ.Size = New System.Drawing.Size(50, 50)
        Me.pic输入RectⅠ.TabIndex = 0
        Me.pic输入RectⅠ.TabStop = False
        Me.pic输入RectⅠ.Visible = False
        '
        'lbl输入RectⅠ
        '
        Me.lbl输入RectⅠ.AutoSize = True
        Me.lbl输入RectⅠ.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lbl输入RectⅠ.Location = New System.Drawing.Point(0, 0)
        Me.lbl输入RectⅠ.Name = "lbl输入RectⅠ"
        Me.lbl输入RectⅠ.Size = New System.Drawing.Size(0, 12)
        Me.lbl输入RectⅠ.TabIndex = 0
        '
        'pic输入RectⅡ
        '
        Me.pic输入RectⅡ.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pic输入RectⅡ.BackgroundImage = My.Resources.Resources.img_2nd
        Me.pic输入RectⅡ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic输入RectⅡ.Controls.Add(Me.lbl输入RectⅡ)
        Me.pic输入RectⅡ.Location = New System.Drawing.Point(45, 45)
        Me.pic输入RectⅡ.Name = "pic输入RectⅡ"
        Me.pic输入RectⅡ.Size = New System.Drawing.Size(50, 50)
        Me.pic输入RectⅡ.TabIndex = 1
        Me.pic输入RectⅡ.TabStop = False
        Me.pic输入RectⅡ.Visible = False
        '
        'lbl输入RectⅡ
        '
        Me.lbl输入RectⅡ.AutoSize = True
        Me.lbl输入RectⅡ.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lbl输入RectⅡ.Location = New System.Drawing.Point(0, 0)
        Me.lbl输入RectⅡ.Name = "lbl输入RectⅡ"
        Me.lbl输入RectⅡ.Size = New System.Drawing.Size(0, 12)
        Me.lbl输入RectⅡ.TabIndex = 0
        '
        'tab输出
        '
        Me.tab输出.AutoScroll = True
        Me.tab输出.BackColor = System.Drawing.SystemColors.Control
        Me.tab输出.Controls.Add(Me.pic输出)
        Me.tab输出.Location = New System.Drawing.Point(22, 4)
        Me.tab输出.Name = "tab输出"
        Me.tab输出.Size = New System.Drawing.Size(774, 563)
        Me.tab输出.TabIndex = 1
        Me.tab输出.Text = "输出"
        '
        'pic输出
        '
        Me.pic输出.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic输出.Controls.Add(Me.pic输出Rect)
        Me.pic输出.Controls.Add(Me.pic输出RectⅠ)
        Me.pic输出.Controls.Add(Me.pic输出RectⅡ)
        Me.pic输出.Location = New System.Drawing.Point(0, 0)
        Me.pic输出.Name = "pic输出"
        Me.pic输出.Size = New System.Drawing.Size(640, 480)
        Me.pic输出.TabIndex = 0
        Me.pic输出.TabStop = False
        '
        'pic输出Rect
        '
        Me.pic输出Rect.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pic输出Rect.BackgroundImage = My.Resources.Resources.img_1st
        Me.pic输出Rect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic输出Rect.Controls.Add(Me.lbl输出Rect)
        Me.pic输出Rect.Location = New System.Drawing.Point(0, 0)
        Me.pic输出Rect.Name = "pic输出Rect"
        Me.pic输出Rect.Size = New System.Drawing.Size(640, 480)
        Me.pic输出Rect.TabIndex = 0
        Me.pic输出Rect.TabStop = False
        Me.pic输出Rect.Visible = False
        '
        'lbl输出Rect
        '
        Me.lbl输出Rect.AutoSize = True
        Me.lbl输出Rect.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lbl输出Rect.Location = New System.Drawing.Point(0, 0)
        Me.lbl输出Rect.Name = "lbl输出Rect"
        Me.lbl输出Rect.Size = New System.Drawing.Size(0, 12)
        Me.lbl输出Rect.TabIndex = 0
        '
        'pic输出RectⅠ
        '
        Me.pic输出RectⅠ.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pic输出RectⅠ.BackgroundImage = My.Resources.Resources.img_1st
        Me.pic输出RectⅠ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic输出RectⅠ.Controls.Add(Me.lbl输出RectⅠ)
        Me.pic输出RectⅠ.Location = New System.Drawing.Point(0, 0)
        Me.pic输出RectⅠ.Name = "pic输出RectⅠ"
        Me.pic输出RectⅠ.Size = New System.Drawing.Size(640, 480)
        Me.pic输出RectⅠ.TabIndex = 1
        Me.pic输出RectⅠ.TabStop = False
        Me.pic输出RectⅠ.Visible = False
        '
        'lbl输出RectⅠ
        '
        Me.lbl输出RectⅠ.AutoSize = True
        Me.lbl输出RectⅠ.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lbl输出RectⅠ.Location = New System.Drawing.Point(0, 0)
        Me.lbl输出RectⅠ.Name = "lbl输出RectⅠ"
        Me.lbl输出RectⅠ.Size = New System.Drawing.Size(0, 12)
        Me.lbl输出RectⅠ.TabIndex = 0
        '
        'pic输出RectⅡ
        '
        Me.pic输出RectⅡ.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pic输出RectⅡ.BackgroundImage = My.Resources.Resources.img_2nd
        Me.pic输出RectⅡ.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic输出RectⅡ.Controls.Add(Me.lbl输出RectⅡ)
        Me.pic输出RectⅡ.Location = New System.Drawing.Point(0, 0)
        Me.pic输出RectⅡ.Name = "pic输出RectⅡ"
        Me.pic输出RectⅡ.Size = New System.Drawing.Size(640, 480)
        Me.pic输出RectⅡ.TabIndex = 2
        Me.pic输出RectⅡ.TabStop = False
        Me.pic输出RectⅡ.Visible = False
        '
        'lbl输出RectⅡ
        '
        Me.lbl输出RectⅡ.AutoSize = True
        Me.lbl输出RectⅡ.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lbl输出RectⅡ.Location = New System.Drawing.Point(0, 0)
        Me.lbl输出RectⅡ.Name = "lbl输出RectⅡ"
        Me.lbl输出RectⅡ.Size = New System.Drawing.Size(0, 12)
        Me.lbl输出RectⅡ.TabIndex = 0
        '
        'tool图像
        '
        Me.tool图像.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool图像.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn刷新_图像, Me.btn保存_图像, Me.sep图像, Me.cbo, Me.lbl时间轴_图像, Me.txt时间轴_图像, Me.btn单色, Me.cboCGⅠ, Me.cboCGⅡ, Me.cbo风格, Me.lbl矩形Ⅰ, Me.txt矩形, Me.txt矩形Ⅰ, Me.lbl矩形Ⅱ, Me.txt矩形Ⅱ, Me.cbo方向Ⅰ, Me.cbo方向Ⅱ, Me.lbl宽度, Me.num宽度})
        Me.tool图像.Location = New System.Drawing.Point(0, 0)
        Me.tool图像.Name = "tool图像"
        Me.tool图像.Size = New System.Drawing.Size(800, 25)
        Me.tool图像.TabIndex = 0
        '
        'btn刷新_图像
        '
        Me.btn刷新_图像.Enabled = False
        Me.btn刷新_图像.Image = My.Resources.Resources.img_刷新
        Me.btn刷新_图像.Name = "btn刷新_图像"
        Me.btn刷新_图像.Size = New System.Drawing.Size(23, 22)
        Me.btn刷新_图像.ToolTipText = "刷新"
        '
        'btn保存_图像
        '
        Me.btn保存_图像.Enabled = False
        Me.btn保存_图像.Image = My.Resources.Resources.img_保存
        Me.btn保存_图像.Name = "btn保存_图像"
        Me.btn保存_图像.Size = New System.Drawing.Size(23, 22)
        Me.btn保存_图像.ToolTipText = "保存"
        '
        'sep图像
        '
        Me.sep图像.Name = "sep图像"
        Me.sep图像.Size = New System.Drawing.Size(6, 25)
        '
        'cbo
        '
        Me.cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo.Enabled = False
        Me.cbo.Name = "cbo"
        Me.cbo.Size = New System.Drawing.Size(100, 25)
        '
        'lbl时间轴_图像
        '
        Me.lbl时间轴_图像.Name = "lbl时间轴_图像"
        Me.lbl时间轴_图像.Size = New System.Drawing.Size(44, 26)
        Me.lbl时间轴_图像.Text = "时间轴"
        Me.lbl时间轴_图像.ToolTipText = "1秒=30"
        Me.lbl时间轴_图像.Visible = False
        '
        'txt时间轴_图像
        '
        Me.txt时间轴_图像.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt时间轴_图像.MaximumEnd = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txt时间轴_图像.MaximumStart = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txt时间轴_图像.Name = "txt时间轴_图像"
        Me.txt时间轴_图像.Size = New System.Drawing.Size(35, 29)
        Me.txt时间轴_图像.Text = "0~0"
        Me.txt时间轴_图像.Visible = False
        '
        'btn单色
        '
        Me.btn单色.AutoToolTip = False
        Me.btn单色.BackColor = System.Drawing.Color.White
        Me.btn单色.ForeColor = System.Drawing.Color.Black
        Me.btn单色.Name = "btn单色"
        Me.btn单色.Size = New System.Drawing.Size(45, 26)
        Me.btn单色.Text = "White"
        Me.btn单色.Visible = False
        '
        'cboCGⅠ
        '
        Me.cboCGⅠ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCGⅠ.Name = "cboCGⅠ"
        Me.cboCGⅠ.Size = New System.Drawing.Size(75, 29)
        Me.cboCGⅠ.Visible = False
        '
        'cboCGⅡ
        '
        Me.cboCGⅡ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCGⅡ.Name = "cboCGⅡ"
        Me.cboCGⅡ.Size = New System.Drawing.Size(75, 29)
        Me.cboCGⅡ.Visible = False
        '
        'cbo风格
        '
        Me.cbo风格.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo风格.Name = "cbo风格"
        Me.cbo风格.Size = New System.Drawing.Size(136, 29)
        Me.cbo风格.Visible = False
        '
        'lbl矩形Ⅰ
        '
        Me.lbl矩形Ⅰ.Name = "lbl矩形Ⅰ"
        Me.lbl矩形Ⅰ.Size = New System.Drawing.Size(44, 26)
        Me.lbl矩形Ⅰ.Text = "矩形Ⅰ"
        Me.lbl矩形Ⅰ.Visible = False
        '
        'txt矩形
        '
        Me.txt矩形.dstRect = New System.Drawing.Rectangle(0, 0, 100, 100)
        Me.txt矩形.InandOut = False
        Me.txt矩形.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt矩形.MaximumDstBottom = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形.MaximumDstHeight = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形.MaximumDstRight = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形.MaximumDstWidth = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形.MaximumDstX = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形.MaximumDstY = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形.MaximumSrcHeight = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt矩形.MaximumSrcWidth = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt矩形.MaximumSrcX = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt矩形.MaximumSrcY = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt矩形.Name = "txt矩形"
        Me.txt矩形.ShowIn = False
        Me.txt矩形.Size = New System.Drawing.Size(220, 29)
        Me.txt矩形.srcRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.txt矩形.Text = "@{X=0,Y=0,Width=640,Height=480}"
        Me.txt矩形.Visible = False
        '
        'txt矩形Ⅰ
        '
        Me.txt矩形Ⅰ.dstRect = New System.Drawing.Rectangle(0, 0, 100, 100)
        Me.txt矩形Ⅰ.InandOut = True
        Me.txt矩形Ⅰ.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt矩形Ⅰ.MaximumDstBottom = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumDstHeight = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumDstRight = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumDstWidth = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumDstX = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumDstY = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumSrcHeight = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumSrcWidth = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumSrcX = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅰ.MaximumSrcY = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅰ.Name = "txt矩形Ⅰ"
        Me.txt矩形Ⅰ.ShowIn = True
        Me.txt矩形Ⅰ.Size = New System.Drawing.Size(194, 26)
        Me.txt矩形Ⅰ.srcRect = New System.Drawing.Rectangle(0, 0, 640, 480)
        Me.txt矩形Ⅰ.Text = "{X=5,Y=5,Width=50,Height=50}"
        Me.txt矩形Ⅰ.Visible = False
        '
        'lbl矩形Ⅱ
        '
        Me.lbl矩形Ⅱ.Name = "lbl矩形Ⅱ"
        Me.lbl矩形Ⅱ.Size = New System.Drawing.Size(44, 23)
        Me.lbl矩形Ⅱ.Text = "矩形Ⅱ"
        Me.lbl矩形Ⅱ.Visible = False
        '
        'txt矩形Ⅱ
        '
        Me.txt矩形Ⅱ.dstRect = New System.Drawing.Rectangle(0, 0, 100, 100)
        Me.txt矩形Ⅱ.InandOut = True
        Me.txt矩形Ⅱ.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt矩形Ⅱ.MaximumDstBottom = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumDstHeight = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumDstRight = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumDstWidth = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumDstX = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumDstY = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumSrcHeight = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumSrcWidth = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumSrcX = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt矩形Ⅱ.MaximumSrcY = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt矩形Ⅱ.Name = "txt矩形Ⅱ"
        Me.txt矩形Ⅱ.ShowIn = True
        Me.txt矩形Ⅱ.Size = New System.Drawing.Size(208, 26)
        Me.txt矩形Ⅱ.srcRect = New System.Drawing.Rectangle(0, 0, 640, 480)
        Me.txt矩形Ⅱ.Text = "{X=45,Y=45,Width=50,Height=50}"
        Me.txt矩形Ⅱ.Visible = False
        '
        'cbo方向Ⅰ
        '
        Me.cbo方向Ⅰ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo方向Ⅰ.Name = "cbo方向Ⅰ"
        Me.cbo方向Ⅰ.Size = New System.Drawing.Size(75, 26)
        Me.cbo方向Ⅰ.Visible = False
        '
        'cbo方向Ⅱ
        '
        Me.cbo方向Ⅱ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo方向Ⅱ.Name = "cbo方向Ⅱ"
        Me.cbo方向Ⅱ.Size = New System.Drawing.Size(75, 26)
        Me.cbo方向Ⅱ.Visible = False
        '
        'lbl宽度
        '
        Me.lbl宽度.Name = "lbl宽度"
        Me.lbl宽度.Size = New System.Drawing.Size(32, 23)
        Me.lbl宽度.Text = "宽度"
        Me.lbl宽度.Visible = False
        '
        'num宽度
        '
        Me.num宽度.DecimalPlaces = 0
        Me.num宽度.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num宽度.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.num宽度.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num宽度.Name = "num宽度"
        Me.num宽度.Size = New System.Drawing.Size(45, 23)
        Me.num宽度.Text = "0"
        Me.num宽度.ThousandsSeparator = True
        Me.num宽度.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num宽度.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.txt)
        Me.pnl1.Controls.Add(Me.tool文字)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 0)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(800, 600)
        Me.pnl1.TabIndex = 1
        Me.pnl1.Visible = False
        '
        'txt
        '
        Me.txt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt.HideSelection = False
        Me.txt.Location = New System.Drawing.Point(0, 26)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt.Size = New System.Drawing.Size(800, 574)
        Me.txt.TabIndex = 1
        '
        'tool文字
        '
        Me.tool文字.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool文字.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn刷新_文字, Me.btn保存_文字, Me.sep文字, Me.lbl时间轴_文字, Me.txt时间轴_文字, Me.lbl坐标, Me.txt坐标, Me.lbl字号, Me.num字号, Me.lbl淡入, Me.txt淡入, Me.lbl淡出, Me.txt淡出})
        Me.tool文字.Location = New System.Drawing.Point(0, 0)
        Me.tool文字.Name = "tool文字"
        Me.tool文字.Size = New System.Drawing.Size(800, 26)
        Me.tool文字.TabIndex = 0
        '
        'btn刷新_文字
        '
        Me.btn刷新_文字.Enabled = False
        Me.btn刷新_文字.Image = My.Resources.Resources.img_刷新
        Me.btn刷新_文字.Name = "btn刷新_文字"
        Me.btn刷新_文字.Size = New System.Drawing.Size(23, 23)
        Me.btn刷新_文字.ToolTipText = "刷新"
        '
        'btn保存_文字
        '
        Me.btn保存_文字.Enabled = False
        Me.btn保存_文字.Image = My.Resources.Resources.img_保存
        Me.btn保存_文字.Name = "btn保存_文字"
        Me.btn保存_文字.Size = New System.Drawing.Size(23, 23)
        Me.btn保存_文字.ToolTipText = "保存"
        '
        'sep文字
        '
        Me.sep文字.Name = "sep文字"
        Me.sep文字.Size = New System.Drawing.Size(6, 26)
        '
        'lbl时间轴_文字
        '
        Me.lbl时间轴_文字.Name = "lbl时间轴_文字"
        Me.lbl时间轴_文字.Size = New System.Drawing.Size(44, 23)
        Me.lbl时间轴_文字.Text = "时间轴"
        Me.lbl时间轴_文字.ToolTipText = "1秒=30"
        '
        'txt时间轴_文字
        '
        Me.txt时间轴_文字.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt时间轴_文字.MaximumEnd = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txt时间轴_文字.MaximumStart = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txt时间轴_文字.Name = "txt时间轴_文字"
        Me.txt时间轴_文字.Size = New System.Drawing.Size(35, 26)
        Me.txt时间轴_文字.Text = "0~0"
        '
        'lbl坐标
        '
        Me.lbl坐标.Name = "lbl坐标"
        Me.lbl坐标.Size = New System.Drawing.Size(32, 23)
        Me.lbl坐标.Text = "坐标"
        '
        'txt坐标
        '
        Me.txt坐标.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt坐标.MaximumX = New Decimal(New Integer() {640, 0, 0, 0})
        Me.txt坐标.MaximumY = New Decimal(New Integer() {480, 0, 0, 0})
        Me.txt坐标.Name = "txt坐标"
        Me.txt坐标.Size = New System.Drawing.Size(70, 26)
        Me.txt坐标.Text = "{X=0,Y=0}"
        Me.txt坐标.坐标 = New System.Drawing.Point(0, 0)
        '
        'lbl字号
        '
        Me.lbl字号.Name = "lbl字号"
        Me.lbl字号.Size = New System.Drawing.Size(32, 23)
        Me.lbl字号.Text = "字号"
        '
        'num字号
        '
        Me.num字号.DecimalPlaces = 0
        Me.num字号.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num字号.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.num字号.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num字号.Name = "num字号"
        Me.num字号.Size = New System.Drawing.Size(45, 23)
        Me.num字号.Text = "1"
        Me.num字号.ThousandsSeparator = True
        Me.num字号.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbl淡入
        '
        Me.lbl淡入.Name = "lbl淡入"
        Me.lbl淡入.Size = New System.Drawing.Size(32, 23)
        Me.lbl淡入.Text = "淡入"
        '
        'txt淡入
        '
        Me.txt淡入.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt淡入.MaximumDuration = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txt淡入.Name = "txt淡入"
        Me.txt淡入.Size = New System.Drawing.Size(71, 26)
        Me.txt淡入.Text = "Style=N/A"
        Me.txt淡入.Value = -1
        '
        'lbl淡出
        '
        Me.lbl淡出.Name = "lbl淡出"
        Me.lbl淡出.Size = New System.Drawing.Size(32, 23)
        Me.lbl淡出.Text = "淡出"
        '
        'txt淡出
        '
        Me.txt淡出.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.txt淡出.MaximumDuration = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.txt淡出.Name = "txt淡出"
        Me.txt淡出.Size = New System.Drawing.Size(71, 26)
        Me.txt淡出.Text = "Style=N/A"
        Me.txt淡出.Value = -1
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.tool音乐)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl2.Location = New System.Drawing.Point(0, 0)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(800, 600)
        Me.pnl2.TabIndex = 2
        Me.pnl2.Visible = False
        '
        'tool音乐
        '
        Me.tool音乐.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool音乐.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn刷新_音乐, Me.btn保存_音乐, Me.sep音乐, Me.lbl时间轴_音乐, Me.num时间轴, Me.cbo音乐, Me.mp})
        Me.tool音乐.Location = New System.Drawing.Point(0, 0)
        Me.tool音乐.Name = "tool音乐"
        Me.tool音乐.Size = New System.Drawing.Size(800, 28)
        Me.tool音乐.TabIndex = 0
        '
        'btn刷新_音乐
        '
        Me.btn刷新_音乐.Enabled = False
        Me.btn刷新_音乐.Image = My.Resources.Resources.img_刷新
        Me.btn刷新_音乐.Name = "btn刷新_音乐"
        Me.btn刷新_音乐.Size = New System.Drawing.Size(23, 25)
        Me.btn刷新_音乐.ToolTipText = "刷新"
        '
        'btn保存_音乐
        '
        Me.btn保存_音乐.Enabled = False
        Me.btn保存_音乐.Image = My.Resources.Resources.img_保存
        Me.btn保存_音乐.Name = "btn保存_音乐"
        Me.btn保存_音乐.Size = New System.Drawing.Size(23, 25)
        Me.btn保存_音乐.ToolTipText = "保存"
        '
        'sep音乐
        '
        Me.sep音乐.Name = "sep音乐"
        Me.sep音乐.Size = New System.Drawing.Size(6, 28)
        '
        'lbl时间轴_音乐
        '
        Me.lbl时间轴_音乐.Name = "lbl时间轴_音乐"
        Me.lbl时间轴_音乐.Size = New System.Drawing.Size(44, 25)
        Me.lbl时间轴_音乐.Text = "时间轴"
        Me.lbl时间轴_音乐.ToolTipText = "1秒=30"
        '
        'num时间轴
        '
        Me.num时间轴.DecimalPlaces = 0
        Me.num时间轴.Enabled = False
        Me.num时间轴.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num时间轴.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.num时间轴.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num时间轴.Name = "num时间轴"
        Me.num时间轴.Size = New System.Drawing.Size(62, 25)
        Me.num时间轴.Text = "0"
        Me.num时间轴.ThousandsSeparator = True
        Me.num时间轴.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cbo音乐
        '
        Me.cbo音乐.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo音乐.Enabled = False
        Me.cbo音乐.Name = "cbo音乐"
        Me.cbo音乐.Size = New System.Drawing.Size(134, 28)
        '
        'mp
        '
        Me.mp.BackColor = System.Drawing.Color.Transparent
        Me.mp.Enabled = False
        Me.mp.Music = Nothing
        Me.mp.Name = "mp"
        Me.mp.Size = New System.Drawing.Size(450, 25)
        '
        'frm动画
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnl2)
        Me.Controls.Add(Me.pnl0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm动画"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.pnl0.ResumeLayout(False)
        Me.pnl0.PerformLayout()
        Me.tab图像.ResumeLayout(False)
        Me.tab输入.ResumeLayout(False)
        Me.tab输入.PerformLayout()
        CType(Me.pic输入, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pic输入.ResumeLayout(False)
        CType(Me.pic输入RectⅠ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pic输入RectⅠ.ResumeLayout(False)
        Me.pic输入RectⅠ.PerformLayout()
        CType(Me.pic输入RectⅡ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pic输入RectⅡ.ResumeLayout(False)
        Me.pic输入RectⅡ.PerformLayout()
        Me.tab输出.ResumeLayout(False)
        CType(Me.pic输出, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pic输出.ResumeLayout(False)
        CType(Me.pic输出Rect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pic输出Rect.ResumeLayout(False)
        Me.pic输出Rect.PerformLayout()
        CType(Me.pic输出RectⅠ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pic输出RectⅠ.ResumeLayout(False)
        Me.pic输出RectⅠ.PerformLayout()
        CType(Me.pic输出RectⅡ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pic输出RectⅡ.ResumeLayout(False)
        Me.pic输出RectⅡ.PerformLayout()
        Me.tool图像.ResumeLayout(False)
        Me.tool图像.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.tool文字.ResumeLayout(False)
        Me.tool文字.PerformLayout()
        Me.pnl2.ResumeLayout(False)
        Me.pnl2.PerformLayout()
        Me.tool音乐.ResumeLayout(False)
        Me.tool音乐.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl0 As System.Windows.Forms.Panel
    Friend WithEvents tool图像 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn刷新_图像 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn保存_图像 As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep图像 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cbo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents lbl时间轴_图像 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt时间轴_图像 As CalneNex.ToolStripTextBoxTimeline
    Friend WithEvents btn单色 As CalneNex.ToolStripButtonEx
    Friend WithEvents cboCGⅠ As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cboCGⅡ As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cbo风格 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents lbl矩形Ⅰ As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt矩形 As CalneNex.ToolStripTextBoxRectangle
    Friend WithEvents txt矩形Ⅰ As CalneNex.ToolStripTextBoxRectangle
    Friend WithEvents lbl矩形Ⅱ As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt矩形Ⅱ As CalneNex.ToolStripTextBoxRectangle
    Friend WithEvents cbo方向Ⅰ As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cbo方向Ⅱ As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents lbl宽度 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents num宽度 As CalneNex.ToolStripNumericUpDown
    Friend WithEvents tab图像 As CalneNex.TabControlEx
    Friend WithEvents tab输入 As System.Windows.Forms.TabPage
    Friend WithEvents pic输入 As System.Windows.Forms.PictureBox
    Friend WithEvents pic输入RectⅠ As CalneNex.PictureBoxEx
    Friend WithEvents lbl输入RectⅠ As System.Windows.Forms.Label
    Friend WithEvents pic输入RectⅡ As CalneNex.PictureBoxEx
    Friend WithEvents lbl输入RectⅡ As System.Windows.Forms.Label
    Friend WithEvents tab输出 As System.Windows.Forms.TabPage
    Friend WithEvents pic输出 As System.Windows.Forms.PictureBox
    Friend WithEvents pic输出Rect As CalneNex.PictureBoxEx
    Friend WithEvents lbl输出Rect As System.Windows.Forms.Label
    Friend WithEvents pic输出RectⅠ As CalneNex.PictureBoxEx
    Friend WithEvents lbl输出RectⅠ As System.Windows.Forms.Label
    Friend WithEvents pic输出RectⅡ As CalneNex.PictureBoxEx
    Friend WithEvents lbl输出RectⅡ As System.Windows.Forms.Label
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents tool文字 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn刷新_文字 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn保存_文字 As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep文字 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl时间轴_文字 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt时间轴_文字 As CalneNex.ToolStripTextBoxTimeline
    Friend WithEvents lbl坐标 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt坐标 As CalneNex.ToolStripTextBoxPoint
    Friend WithEvents lbl字号 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents num字号 As CalneNex.ToolStripNumericUpDown
    Friend WithEvents lbl淡入 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt淡入 As CalneNex.ToolStripTextBoxStyle
    Friend WithEvents lbl淡出 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt淡出 As CalneNex.ToolStripTextBoxStyle
    Friend WithEvents txt As System.Windows.Forms.TextBox
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents tool音乐 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn刷新_音乐 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn保存_音乐 As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep音乐 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl时间轴_音乐 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents num时间轴 As CalneNex.ToolStripNumericUpDown
    Friend WithEvents cbo音乐 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents mp As CalneNex.ToolStripMediaPlayer
End Class
