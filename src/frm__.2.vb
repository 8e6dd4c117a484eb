' Embeds itself in the main form's panel and edits three linked animation numbers. GetInfo loads
' the opening number from i扩展, and the ValueChanged handler derives the other two from it. Labels
' show hint tooltips on hover.
Partial Friend Class frm扩展

    Public Sub New()
        InitializeComponent()
        ' Parented here, before it has a handle: under Mono, re-parenting in Load loses the handle.
        Me.TopLevel = False
        Me.Parent = frmMain.pnl
        Me.Dock = DockStyle.Fill
    End Sub

    Private Sub frm_Load(ByVal sender As System.Windows.Forms.Form, ByVal e As System.EventArgs) Handles Me.Load
        ' The mouse handlers below depend on this tooltip existing, so they only work after Load.
        tip = New ToolTip()
    End Sub

    Public Sub GetInfo()
        ' With nothing loaded, the numeric fields keep their current values.
        If exe Is Nothing Then Return
        With i扩展
            num开场动画编号.Value = .开场动画编号
        End With
    End Sub

    Private Sub num_ValueChanged(ByVal sender As NumericUpDownEx, ByVal e As System.EventArgs) Handles num开场动画编号.ValueChanged
        If sender Is num开场动画编号 Then
            ' Both neighbours follow the opening number, e.g. 9 gives a maximum of 8 and a start
            ' of 10.
            Me.num剧本动画最大编号.Value = sender.Value - 1
            Me.num通关动画起始编号.Value = sender.Value + 1
            If exe IsNot Nothing Then
                With i扩展
                    ' Setting the value in GetInfo also fires this handler, but the field is not
                    ' focused then, so only user edits are written back to i扩展.
                    If sender.Focused Then
                        .开场动画编号 = num开场动画编号.Value
                        .通关动画起始编号 = Me.num通关动画起始编号.Value
                    End If
                End With
            End If
        End If
    End Sub

    Private tip As ToolTip     '动态提示

    Private Sub ctrl_MouseEnter(ByVal sender As System.Windows.Forms.Control, ByVal e As System.EventArgs) Handles lbl开场动画编号.MouseEnter, lbl通关动画起始编号.MouseEnter, lbl剧本动画最大编号.MouseEnter
        Dim str As String = ""
        If sender Is lbl剧本动画最大编号 Then
            str = "剧本动画——可在剧本中使用的动画。" & vbCrLf & _
            "最大编号默认为8。"
        ElseIf sender Is lbl开场动画编号 Then
            str = "开场动画——游戏开场动画，不能在剧本中使用（会死机）。" & vbCrLf & _
            "编号默认为9。"
        ElseIf sender Is lbl通关动画起始编号 Then
            str = "通关动画——各主角通关动画，不能在剧本中使用（会死机）。" & vbCrLf & _
            "起始编号默认为10，即动画#10＝海员#0（拉斐尔）作为主角时的通关动画，以此类推。"
        End If
        ' Places the hint just below the hovered label. An unmatched sender shows an empty string.
        tip.Show(str, sender, New Point(0, sender.Height))
    End Sub

    Private Sub ctrl_MouseLeave(ByVal sender As Control, ByVal e As System.EventArgs) Handles lbl开场动画编号.MouseLeave, lbl通关动画起始编号.MouseLeave, lbl剧本动画最大编号.MouseLeave
        tip.Hide(sender)
    End Sub
End Class
