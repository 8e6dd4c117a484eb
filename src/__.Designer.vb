<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLvw动画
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
        Me.tool = New System.Windows.Forms.ToolStrip
        Me.btn刷新 = New System.Windows.Forms.ToolStripButton
        Me.btn保存 = New System.Windows.Forms.ToolStripButton
        Me.btn添加 = New System.Windows.Forms.ToolStripSplitButton
        Me.mnu插入 = New System.Windows.Forms.ToolStripMenuItem
        Me.btn删除 = New System.Windows.Forms.ToolStripButton
        Me.btn复制 = New System.Windows.Forms.ToolStripButton
        Me.btn粘贴 = New System.Windows.Forms.ToolStripButton
        Me.tab = New System.Windows.Forms.TabControl
        Me.tab0 = New System.Windows.Forms.TabPage
        Me.lvw0 = New CalneNex.ListViewEx
        Me.tab1 = New System.Windows.Forms.TabPage
        Me.lvw1 = New CalneNex.ListViewEx
        Me.tab2 = New System.Windows.Forms.TabPage
        Me.lvw2 = New CalneNex.ListViewEx
        Me.tool.SuspendLayout()
        Me.tab.SuspendLayout()
        Me.tab0.SuspendLayout()
        Me.tab1.SuspendLayout()
        Me.tab2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tool
        '
        Me.tool.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn刷新, Me.btn保存, Me.btn添加, Me.btn删除, Me.btn复制, Me.btn粘贴})
        Me.tool.Location = New System.Drawing.Point(0, 0)
        Me.tool.Name = "tool"
        Me.tool.Size = New System.Drawing.Size(320, 25)
        Me.tool.TabIndex = 0
        '
        'btn刷新
        '
        Me.btn刷新.Enabled = False
        Me.btn刷新.Image = Global.CalneNex.My.Resources.Resources.img_刷新
        Me.btn刷新.Name = "btn刷新"
        Me.btn刷新.Size = New System.Drawing.Size(23, 22)
        Me.btn刷新.ToolTipText = "刷新"
        '
        'btn保存
        '
        Me.btn保存.Enabled = False
        Me.btn保存.Image = Global.CalneNex.My.Resources.Resources.img_保存
        Me.btn保存.Name = "btn保存"
        Me.btn保存.Size = New System.Drawing.Size(23, 22)
        Me.btn保存.ToolTipText = "保存"
        '
        'btn添加
        '
        Me.btn添加.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu插入})
        Me.btn添加.Enabled = False
        Me.btn添加.Image = Global.CalneNex.My.Resources.Resources.img_添加
        Me.btn添加.Name = "btn添加"
        Me.btn添加.Size = New System.Drawing.Size(32, 22)
        Me.btn添加.ToolTipText = "添加"
        '
        'mnu插入
        '
        Me.mnu插入.Enabled = False
        Me.mnu插入.Name = "mnu插入"
        Me.mnu插入.Size = New System.Drawing.Size(98, 22)
        Me.mnu插入.Text = "插入"
        '
        'btn删除
        '
        Me.btn删除.Enabled = False
        Me.btn删除.Image = Global.CalneNex.My.Resources.Resources.img_删除
        Me.btn删除.Name = "btn删除"
        Me.btn删除.Size = New System.Drawing.Size(23, 22)
        Me.btn删除.ToolTipText = "删除"
        '
        'btn复制
        '
        Me.btn复制.Enabled = False
        Me.btn复制.Image = Global.CalneNex.My.Resources.Resources.img_复制
        Me.btn复制.Name = "btn复制"
        Me.btn复制.Size = New System.Drawing.Size(23, 22)
        Me.btn复制.ToolTipText = "复制"
        '
        'btn粘贴
        '
        Me.btn粘贴.Enabled = False
        Me.btn粘贴.Image = Global.CalneNex.My.Resources.Resources.img_粘贴
        Me.btn粘贴.Name = "btn粘贴"
        Me.btn粘贴.Size = New System.Drawing.Size(23, 22)
        Me.btn粘贴.ToolTipText = "粘贴"
        '
        'tab
        '
        Me.tab.Controls.Add(Me.tab0)
        Me.tab.Controls.Add(Me.tab1)
        Me.tab.Controls.Add(Me.tab2)
        Me.tab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab.Location = New System.Drawing.Point(0, 25)
        Me.tab.Name = "tab"
        Me.tab.SelectedIndex = 0
        Me.tab.Size = New System.Drawing.Size(320, 215)
        Me.tab.TabIndex = 1
        '
        'tab0
        '
        Me.tab0.Controls.Add(Me.lvw0)
        Me.tab0.Location = New System.Drawing.Point(4, 21)
        Me.tab0.Name = "tab0"
        Me.tab0.Size = New System.Drawing.Size(312, 190)
        Me.tab0.TabIndex = 0
        Me.tab0.Text = "图像"
        Me.tab0.UseVisualStyleBackColor = True
        '
        'lvw0
        '
        Me.lvw0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw0.FullRowSelect = True
        Me.lvw0.GridLines = True
        Me.lvw0.HideSelection = False
        Me.lvw0.Location = New System.Drawing.Point(0, 0)
        Me.lvw0.MultiSelect = False
        Me.lvw0.Name = "lvw0"
        Me.lvw0.Size = New System.Drawing.Size(312, 190)
        Me.lvw0.TabIndex = 0
        Me.lvw0.UseCompatibleStateImageBehavior = False
        Me.lvw0.View = System.Windows.Forms.View.Details
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.lvw1)
        Me.tab1.Location = New System.Drawing.Point(4, 21)
        Me.tab1.Name = "tab1"
        Me.tab1.Size = New System.Drawing.Size(312, 190)
        Me.tab1.TabIndex = 1
        Me.tab1.Text = "文字"
        Me.tab1.UseVisualStyleBackColor = True
        '
        'lvw1
        '
        Me.lvw1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw1.FullRowSelect = True
        Me.lvw1.GridLines = True
        Me.lvw1.HideSelection = False
        Me.lvw1.Location = New System.Drawing.Point(0, 0)
        Me.lvw1.MultiSelect = False
        Me.lvw1.Name = "lvw1"
        Me.lvw1.Size = New System.Drawing.Size(312, 190)
        Me.lvw1.TabIndex = 0
        Me.lvw1.UseCompatibleStateImageBehavior = False
        Me.lvw1.View = System.Windows.Forms.View.Details
        '
        'tab2
        '
        Me.tab2.Controls.Add(Me.lvw2)
        Me.tab2.Location = New System.Drawing.Point(4, 21)
        Me.tab2.Name = "tab2"
        Me.tab2.Size = New System.Drawing.Size(312, 190)
        Me.tab2.TabIndex = 2
        Me.tab2.Text = "音乐"
        Me.tab2.UseVisualStyleBackColor = True
        '
        'lvw2
        '
        Me.lvw2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw2.FullRowSelect = True
        Me.lvw2.GridLines = True
        Me.lvw2.HideSelection = False
        Me.lvw2.Location = New System.Drawing.Point(0, 0)
        Me.lvw2.MultiSelect = False
        Me.lvw2.Name = "lvw2"
        Me.lvw2.Size = New System.Drawing.Size(312, 190)
        Me.lvw2.TabIndex = 0
        Me.lvw2.UseCompatibleStateImageBehavior = False
        Me.lvw2.View = System.Windows.Forms.View.Details
        '
        'frmLvw动画
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.tab)
        Me.Controls.Add(Me.tool)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLvw动画"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.tool.ResumeLayout(False)
        Me.tool.PerformLayout()
        Me.tab.ResumeLayout(False)
        Me.tab0.ResumeLayout(False)
        Me.tab1.ResumeLayout(False)
        Me.tab2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tool As System.Windows.Forms.ToolStrip
    Friend WithEvents btn刷新 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn保存 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn添加 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnu插入 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn删除 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn复制 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn粘贴 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab As System.Windows.Forms.TabControl
    Friend WithEvents tab0 As System.Windows.Forms.TabPage
    Friend WithEvents lvw0 As CalneNex.ListViewEx
    Friend WithEvents tab1 As System.Windows.Forms.TabPage
    Friend WithEvents lvw1 As CalneNex.ListViewEx
    Friend WithEvents tab2 As System.Windows.Forms.TabPage
    Friend WithEvents lvw2 As CalneNex.ListViewEx
End Class
