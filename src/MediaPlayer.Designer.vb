<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MediaPlayer
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' The shared "music" alias is closed, so nothing plays on after the player is gone.
            If disposing Then mciSendString("close music", "", 0, 0)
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
        Me.components = New System.ComponentModel.Container
        Me.btnBackward = New System.Windows.Forms.Button
        Me.btnPlay = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnForward = New System.Windows.Forms.Button
        Me.prg = New System.Windows.Forms.ProgressBar
        Me.tmr = New System.Windows.Forms.Timer(Me.components)
        Me.lbl = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnBackward
        '
        Me.btnBackward.Image = My.Resources.Resources.img_Backward
        Me.btnBackward.Location = New System.Drawing.Point(0, 0)
        Me.btnBackward.Name = "btnBackward"
        Me.btnBackward.Size = New System.Drawing.Size(22, 22)
        Me.btnBackward.TabIndex = 0
        Me.btnBackward.UseVisualStyleBackColor = True
        '
        'btnPlay
        '
        Me.btnPlay.Image = My.Resources.Resources.img_Play
        Me.btnPlay.Location = New System.Drawing.Point(22, 0)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(22, 22)
        Me.btnPlay.TabIndex = 1
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Image = My.Resources.Resources.img_Stop
        Me.btnStop.Location = New System.Drawing.Point(44, 0)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(22, 22)
        Me.btnStop.TabIndex = 2
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnForward
        '
        Me.btnForward.Image = My.Resources.Resources.img_Forward
        Me.btnForward.Location = New System.Drawing.Point(66, 0)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Size = New System.Drawing.Size(22, 22)
        Me.btnForward.TabIndex = 3
        Me.btnForward.UseVisualStyleBackColor = True
        '
        'prg
        '
        Me.prg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prg.Location = New System.Drawing.Point(88, 0)
        Me.prg.Name = "prg"
        Me.prg.Size = New System.Drawing.Size(34, 22)
        Me.prg.TabIndex = 4
        '
        'lbl
        '
        Me.lbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(124, 4)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(77, 12)
        Me.lbl.TabIndex = 5
        Me.lbl.Text = "00:00:00.000"
        '
        'MediaPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.prg)
        Me.Controls.Add(Me.btnForward)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.btnBackward)
        Me.Name = "MediaPlayer"
        Me.Size = New System.Drawing.Size(200, 22)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBackward As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnForward As System.Windows.Forms.Button
    Friend WithEvents prg As System.Windows.Forms.ProgressBar
    Friend WithEvents tmr As System.Windows.Forms.Timer
    Friend WithEvents lbl As System.Windows.Forms.Label

End Class
