<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm扩展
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
        Me.pnl = New System.Windows.Forms.FlowLayoutPanel()
        Me.grp0 = New System.Windows.Forms.GroupBox()
        Me.lbl剧本动画最大编号 = New System.Windows.Forms.Label()
        Me.num剧本动画最大编号 = New CalneNex.NumericUpDownEx()
        Me.lbl开场动画编号 = New System.Windows.Forms.Label()
        Me.num开场动画编号 = New CalneNex.NumericUpDownEx()
        Me.lbl通关动画起始编号 = New System.Windows.Forms.Label()
        Me.num通关动画起始编号 = New CalneNex.NumericUpDownEx()
        Me.pnl.SuspendLayout()
        Me.grp0.SuspendLayout()
        CType(Me.num剧本动画最大编号, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num开场动画编号, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num通关动画起始编号, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl
        '
        Me.pnl.Controls.Add(Me.grp0)
        Me.pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl.Location = New System.Drawing.Point(0, 0)
        Me.pnl.Name = "pnl"
        Me.pnl.Size = New System.Drawing.Size(480, 360)
        Me.pnl.TabIndex = 0
        '
        'grp0
        '
        Me.grp0.Controls.Add(Me.num剧本动画最大编号)
        Me.grp0.Controls.Add(Me.num通关动画起始编号)
        Me.grp0.Controls.Add(Me.lbl剧本动画最大编号)
        Me.grp0.Controls.Add(Me.lbl通关动画起始编号)
        Me.grp0.Controls.Add(Me.num开场动画编号)
        Me.grp0.Controls.Add(Me.lbl开场动画编号)
        Me.grp0.Location = New System.Drawing.Point(3, 3)
        Me.grp0.Name = "grp0"
        Me.grp0.Size = New System.Drawing.Size(152, 84)
        Me.grp0.TabIndex = 0
        Me.grp0.TabStop = False
        Me.grp0.Text = "取值范围"
        '
        'lbl剧本动画最大编号
        '
        Me.lbl剧本动画最大编号.AutoSize = True
        Me.lbl剧本动画最大编号.Location = New System.Drawing.Point(4, 18)
        Me.lbl剧本动画最大编号.Name = "lbl剧本动画最大编号"
        Me.lbl剧本动画最大编号.Size = New System.Drawing.Size(101, 12)
        Me.lbl剧本动画最大编号.TabIndex = 0
        Me.lbl剧本动画最大编号.Text = "剧本动画最大编号"
        '
        'num剧本动画最大编号
        '
        Me.num剧本动画最大编号.Enabled = False
        Me.num剧本动画最大编号.Location = New System.Drawing.Point(106, 14)
        Me.num剧本动画最大编号.Maximum = New Decimal(New Integer() {125, 0, 0, 0})
        Me.num剧本动画最大编号.Name = "num剧本动画最大编号"
        Me.num剧本动画最大编号.Size = New System.Drawing.Size(40, 21)
        Me.num剧本动画最大编号.TabIndex = 1
        Me.num剧本动画最大编号.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num剧本动画最大编号.ThousandsSeparator = True
        Me.num剧本动画最大编号.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl开场动画编号
        '
        Me.lbl开场动画编号.AutoSize = True
        Me.lbl开场动画编号.Location = New System.Drawing.Point(4, 40)
        Me.lbl开场动画编号.Name = "lbl开场动画编号"
        Me.lbl开场动画编号.Size = New System.Drawing.Size(77, 12)
        Me.lbl开场动画编号.TabIndex = 2
        Me.lbl开场动画编号.Text = "开场动画编号"
        '
        'num开场动画编号
        '
        Me.num开场动画编号.Location = New System.Drawing.Point(82, 36)
        Me.num开场动画编号.Maximum = New Decimal(New Integer() {126, 0, 0, 0})
        Me.num开场动画编号.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num开场动画编号.Name = "num开场动画编号"
        Me.num开场动画编号.Size = New System.Drawing.Size(40, 21)
        Me.num开场动画编号.TabIndex = 3
        Me.num开场动画编号.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num开场动画编号.ThousandsSeparator = True
        Me.num开场动画编号.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbl通关动画起始编号
        '
        Me.lbl通关动画起始编号.AutoSize = True
        Me.lbl通关动画起始编号.Location = New System.Drawing.Point(4, 62)
        Me.lbl通关动画起始编号.Name = "lbl通关动画起始编号"
        Me.lbl通关动画起始编号.Size = New System.Drawing.Size(101, 12)
        Me.lbl通关动画起始编号.TabIndex = 4
        Me.lbl通关动画起始编号.Text = "通关动画起始编号"
        '
        'num通关动画起始编号
        '
        Me.num通关动画起始编号.Enabled = False
        Me.num通关动画起始编号.Location = New System.Drawing.Point(106, 58)
        Me.num通关动画起始编号.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.num通关动画起始编号.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.num通关动画起始编号.Name = "num通关动画起始编号"
        Me.num通关动画起始编号.Size = New System.Drawing.Size(40, 21)
        Me.num通关动画起始编号.TabIndex = 5
        Me.num通关动画起始编号.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num通关动画起始编号.ThousandsSeparator = True
        Me.num通关动画起始编号.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'frm扩展
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm扩展"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.pnl.ResumeLayout(False)
        Me.grp0.ResumeLayout(False)
        Me.grp0.PerformLayout()
        CType(Me.num剧本动画最大编号, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num开场动画编号, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num通关动画起始编号, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents grp0 As System.Windows.Forms.GroupBox
    Friend WithEvents num剧本动画最大编号 As NumericUpDownEx
    Friend WithEvents num通关动画起始编号 As NumericUpDownEx
    Friend WithEvents lbl剧本动画最大编号 As System.Windows.Forms.Label
    Friend WithEvents lbl通关动画起始编号 As System.Windows.Forms.Label
    Friend WithEvents num开场动画编号 As NumericUpDownEx
    Friend WithEvents lbl开场动画编号 As System.Windows.Forms.Label
End Class
