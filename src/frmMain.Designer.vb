<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    '注意: 以下过程是 Windows 窗体设计器所必需的。
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnu = New System.Windows.Forms.MenuStrip
        Me.mnu文件 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu退出 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu帮助 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu关于 = New System.Windows.Forms.ToolStripMenuItem
        Me.tool = New System.Windows.Forms.ToolStrip
        Me.obj动画 = New System.Windows.Forms.ToolStripButton
        Me.obj扩展 = New System.Windows.Forms.ToolStripButton
        Me.sta = New System.Windows.Forms.StatusStrip
        Me.btn路径 = New System.Windows.Forms.ToolStripButton
        Me.sep = New System.Windows.Forms.ToolStripSeparator
        Me.lbl = New System.Windows.Forms.ToolStripStatusLabel
        Me.btn刷新 = New System.Windows.Forms.ToolStripButton
        Me.btn保存 = New System.Windows.Forms.ToolStripSplitButton
        Me.mnu另存为 = New System.Windows.Forms.ToolStripMenuItem
        Me.pnl = New System.Windows.Forms.Panel
        Me.mnu.SuspendLayout()
        Me.tool.SuspendLayout()
        Me.sta.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnu
        '
        Me.mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu文件, Me.mnu帮助})
        Me.mnu.Location = New System.Drawing.Point(0, 0)
        Me.mnu.Name = "mnu"
        Me.mnu.Size = New System.Drawing.Size(784, 25)
        Me.mnu.TabIndex = 0
        '
        'mnu文件
        '
        Me.mnu文件.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu退出})
        Me.mnu文件.Name = "mnu文件"
        Me.mnu文件.Size = New System.Drawing.Size(58, 21)
        Me.mnu文件.Text = "文件(&F)"
        '
        'mnu退出
        '
        Me.mnu退出.Name = "mnu退出"
        Me.mnu退出.Size = New System.Drawing.Size(116, 22)
        Me.mnu退出.Text = "退出(&X)"
        '
        'mnu帮助
        '
        Me.mnu帮助.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu关于})
        Me.mnu帮助.Name = "mnu帮助"
        Me.mnu帮助.Size = New System.Drawing.Size(61, 21)
        Me.mnu帮助.Text = "帮助(&H)"
        '
        'mnu关于
        '
        Me.mnu关于.Name = "mnu关于"
        Me.mnu关于.Size = New System.Drawing.Size(116, 22)
        Me.mnu关于.Text = "关于(&A)"
        '
        'tool
        '
        Me.tool.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.obj动画, Me.obj扩展})
        Me.tool.Location = New System.Drawing.Point(0, 25)
        Me.tool.Name = "tool"
        Me.tool.Size = New System.Drawing.Size(784, 39)
        Me.tool.TabIndex = 1
        '
        'obj动画
        '
        Me.obj动画.AutoToolTip = False
        Me.obj动画.Image = My.Resources.Resources.img_动画
        Me.obj动画.Name = "obj动画"
        Me.obj动画.Size = New System.Drawing.Size(68, 36)
        Me.obj动画.Text = "动画"
        '
        'obj扩展
        '
        Me.obj扩展.AutoToolTip = False
        Me.obj扩展.Image = My.Resources.Resources.img_扩展
        Me.obj扩展.Name = "obj扩展"
        Me.obj扩展.Size = New System.Drawing.Size(68, 36)
        Me.obj扩展.Text = "扩展"
        '
        'sta
        '
        Me.sta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn路径, Me.sep, Me.lbl, Me.btn刷新, Me.btn保存})
        Me.sta.Location = New System.Drawing.Point(0, 540)
        Me.sta.Name = "sta"
        Me.sta.Size = New System.Drawing.Size(784, 22)
        Me.sta.SizingGrip = False
        Me.sta.TabIndex = 2
        '
        'btn路径
        '
        Me.btn路径.AutoToolTip = False
        Me.btn路径.Image = My.Resources.Resources.img_路径
        Me.btn路径.Name = "btn路径"
        Me.btn路径.Size = New System.Drawing.Size(23, 20)
        '
        'sep
        '
        Me.sep.Name = "sep"
        Me.sep.Size = New System.Drawing.Size(6, 23)
        Me.sep.Visible = False
        '
        'lbl
        '
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(0, 17)
        Me.lbl.Visible = False
        '
        'btn刷新
        '
        Me.btn刷新.Image = My.Resources.Resources.img_刷新
        Me.btn刷新.Name = "btn刷新"
        Me.btn刷新.Size = New System.Drawing.Size(23, 20)
        Me.btn刷新.Visible = False
        '
        'btn保存
        '
        Me.btn保存.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu另存为})
        Me.btn保存.Image = My.Resources.Resources.img_保存
        Me.btn保存.Name = "btn保存"
        Me.btn保存.Size = New System.Drawing.Size(32, 20)
        Me.btn保存.Visible = False
        '
        'mnu另存为
        '
        Me.mnu另存为.Name = "mnu另存为"
        Me.mnu另存为.Size = New System.Drawing.Size(183, 22)
        Me.mnu另存为.Text = "EXE文件另存为(&A)..."
        '
        'pnl
        '
        Me.pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl.Location = New System.Drawing.Point(0, 64)
        Me.pnl.Name = "pnl"
        Me.pnl.Size = New System.Drawing.Size(784, 476)
        Me.pnl.TabIndex = 3
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.pnl)
        Me.Controls.Add(Me.sta)
        Me.Controls.Add(Me.tool)
        Me.Controls.Add(Me.mnu)
        Me.Icon = My.Resources.Resources.ico_图标
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMain"
        Me.Text = "大4MOD动画编辑器"
        Me.mnu.ResumeLayout(False)
        Me.mnu.PerformLayout()
        Me.tool.ResumeLayout(False)
        Me.tool.PerformLayout()
        Me.sta.ResumeLayout(False)
        Me.sta.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnu文件 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu退出 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu帮助 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu关于 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tool As System.Windows.Forms.ToolStrip
    Friend WithEvents obj动画 As System.Windows.Forms.ToolStripButton
    Friend WithEvents obj扩展 As System.Windows.Forms.ToolStripButton
    Friend WithEvents sta As System.Windows.Forms.StatusStrip
    Friend WithEvents btn路径 As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn刷新 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn保存 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnu另存为 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl As System.Windows.Forms.Panel

End Class
