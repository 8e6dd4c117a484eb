<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmLvw
    Inherits System.Windows.Forms.Form

    Friend WithEvents split0 As System.Windows.Forms.SplitContainer
    Friend WithEvents split1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tool As System.Windows.Forms.ToolStrip
    Friend WithEvents btn刷新 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn保存 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn添加 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnu插入 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn删除 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn复制 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn粘贴 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn导出 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnu导出当前项 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn导入 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvw As CalneNex.ListViewEx

    ''' <summary>
    ''' Required by the Windows Form Designer
    ''' </summary>
    ''' <remarks></remarks>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <remarks></remarks>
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.split0 = New System.Windows.Forms.SplitContainer()
        Me.split1 = New System.Windows.Forms.SplitContainer()
        Me.lvw = New CalneNex.ListViewEx()
        Me.tool = New System.Windows.Forms.ToolStrip()
        Me.btn刷新 = New System.Windows.Forms.ToolStripButton()
        Me.btn保存 = New System.Windows.Forms.ToolStripButton()
        Me.btn添加 = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnu插入 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn删除 = New System.Windows.Forms.ToolStripButton()
        Me.btn复制 = New System.Windows.Forms.ToolStripButton()
        Me.btn粘贴 = New System.Windows.Forms.ToolStripButton()
        Me.btn导出 = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnu导出当前项 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn导入 = New System.Windows.Forms.ToolStripButton()
        Me.split0.Panel1.SuspendLayout()
        Me.split0.SuspendLayout()
        Me.split1.Panel1.SuspendLayout()
        Me.split1.SuspendLayout()
        Me.tool.SuspendLayout()
        Me.SuspendLayout()
        '
        'split0
        '
        Me.split0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.split0.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.split0.Location = New System.Drawing.Point(0, 0)
        Me.split0.Name = "split0"
        Me.split0.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'split0.Panel1
        '
        Me.split0.Panel1.Controls.Add(Me.split1)
        Me.split0.Size = New System.Drawing.Size(640, 480)
        Me.split0.SplitterDistance = 230
        Me.split0.SplitterWidth = 2
        Me.split0.TabIndex = 0
        '
        'split1
        '
        Me.split1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.split1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.split1.Location = New System.Drawing.Point(0, 0)
        Me.split1.Name = "split1"
        '
        'split1.Panel1
        '
        Me.split1.Panel1.Controls.Add(Me.lvw)
        Me.split1.Panel1.Controls.Add(Me.tool)
        Me.split1.Size = New System.Drawing.Size(640, 230)
        Me.split1.SplitterDistance = 400
        Me.split1.SplitterWidth = 2
        Me.split1.TabIndex = 0
        '
        'lvw
        '
        Me.lvw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw.FullRowSelect = True
        Me.lvw.GridLines = True
        Me.lvw.HideSelection = False
        Me.lvw.Location = New System.Drawing.Point(0, 25)
        Me.lvw.MultiSelect = False
        Me.lvw.Name = "lvw"
        Me.lvw.Size = New System.Drawing.Size(400, 205)
        Me.lvw.TabIndex = 1
        Me.lvw.UseCompatibleStateImageBehavior = False
        Me.lvw.View = System.Windows.Forms.View.Details
        '
        'tool
        '
        Me.tool.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tool.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn刷新, Me.btn保存, Me.btn添加, Me.btn删除, Me.btn复制, Me.btn粘贴, Me.btn导出, Me.btn导入})
        Me.tool.Location = New System.Drawing.Point(0, 0)
        Me.tool.Name = "tool"
        Me.tool.Size = New System.Drawing.Size(400, 25)
        Me.tool.TabIndex = 0
        '
        'btn刷新
        '
        Me.btn刷新.Enabled = False
        Me.btn刷新.Image = My.Resources.Resources.img_刷新
        Me.btn刷新.Name = "btn刷新"
        Me.btn刷新.Size = New System.Drawing.Size(23, 22)
        Me.btn刷新.ToolTipText = "刷新"
        '
        'btn保存
        '
        Me.btn保存.Enabled = False
        Me.btn保存.Image = My.Resources.Resources.img_保存
        Me.btn保存.Name = "btn保存"
        Me.btn保存.Size = New System.Drawing.Size(23, 22)
        Me.btn保存.ToolTipText = "保存"
        '
        'btn添加
        '
        Me.btn添加.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu插入})
        Me.btn添加.Enabled = False
        Me.btn添加.Image = My.Resources.Resources.img_添加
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
        Me.btn删除.Image = My.Resources.Resources.img_删除
        Me.btn删除.Name = "btn删除"
        Me.btn删除.Size = New System.Drawing.Size(23, 22)
        Me.btn删除.ToolTipText = "删除"
        '
        'btn复制
        '
        Me.btn复制.Enabled = False
        Me.btn复制.Image = My.Resources.Resources.img_复制
        Me.btn复制.Name = "btn复制"
        Me.btn复制.Size = New System.Drawing.Size(23, 22)
        Me.btn复制.ToolTipText = "复制"
        '
        'btn粘贴
        '
        Me.btn粘贴.Enabled = False
        Me.btn粘贴.Image = My.Resources.Resources.img_粘贴
        Me.btn粘贴.Name = "btn粘贴"
        Me.btn粘贴.Size = New System.Drawing.Size(23, 22)
        Me.btn粘贴.ToolTipText = "粘贴"
        '
        'btn导出
        '
        Me.btn导出.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu导出当前项})
        Me.btn导出.Enabled = False
        Me.btn导出.Image = My.Resources.Resources.img_导出
        Me.btn导出.Name = "btn导出"
        Me.btn导出.Size = New System.Drawing.Size(32, 22)
        Me.btn导出.ToolTipText = "全部导出"
        '
        'mnu导出当前项
        '
        Me.mnu导出当前项.Enabled = False
        Me.mnu导出当前项.Name = "mnu导出当前项"
        Me.mnu导出当前项.Size = New System.Drawing.Size(134, 22)
        Me.mnu导出当前项.Text = "导出当前项"
        '
        'btn导入
        '
        Me.btn导入.Enabled = False
        Me.btn导入.Image = My.Resources.Resources.img_导入
        Me.btn导入.Name = "btn导入"
        Me.btn导入.Size = New System.Drawing.Size(23, 22)
        Me.btn导入.ToolTipText = "导入"
        '
        'frmLvw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.ControlBox = False
        Me.Controls.Add(Me.split0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLvw"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.split0.Panel1.ResumeLayout(False)
        Me.split0.ResumeLayout(False)
        Me.split1.Panel1.ResumeLayout(False)
        Me.split1.Panel1.PerformLayout()
        Me.split1.ResumeLayout(False)
        Me.tool.ResumeLayout(False)
        Me.tool.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
