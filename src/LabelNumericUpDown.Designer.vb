<ToolboxBitmap(GetType(System.Windows.Forms.NumericUpDown))> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LabelNumericUpDown
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.lbl = New System.Windows.Forms.Label
        Me.num = New CalneNex.NumericUpDownEx
        CType(Me.num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(0, 4)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(11, 12)
        Me.lbl.TabIndex = 0
        Me.lbl.Text = "X"
        '
        'num
        '
        Me.num.AutoSize = True
        Me.num.Location = New System.Drawing.Point(12, 0)
        Me.num.Name = "num"
        Me.num.Size = New System.Drawing.Size(58, 21)
        Me.num.TabIndex = 1
        Me.num.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num.ThousandsSeparator = True
        Me.num.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LabelNumericUpDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.num)
        Me.Name = "LabelNumericUpDown"
        Me.Size = New System.Drawing.Size(70, 21)
        CType(Me.num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents num As CalneNex.NumericUpDownEx

End Class
