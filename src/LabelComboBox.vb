' Combines a label and a combo box into one control that exposes the label's text, the combo's
' value and NA flag, and the combo's focus state as its own properties. Size changes in either
' child re-lay out the pair. Selection changes in the combo are re-raised from the composite
' control.
Partial Friend Class LabelComboBox

    <System.ComponentModel.Browsable(True)> _
    Public Property Caption() As String
        Set(ByVal value As String)
            Me.lbl.Text = value
        End Set
        Get
            Return Me.lbl.Text
        End Get
    End Property

    <System.ComponentModel.DefaultValueAttribute(False)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property NA() As Boolean
        Get
            Return Me.cbo.NA
        End Get
        Set(ByVal value As Boolean)
            Me.cbo.NA = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Value() As Integer
        Get
            Return Me.cbo.Value
        End Get
        Set(ByVal value As Integer)
            Me.cbo.Value = value
        End Set
    End Property

    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Return Me.cbo.Focused
        End Get
    End Property


    Private Sub ctrl_SizeChanged(ByVal sender As System.Windows.Forms.Control, ByVal e As System.EventArgs) Handles lbl.SizeChanged, cbo.SizeChanged
        If sender Is lbl Then
            ' Keeps the combo one pixel right of the label's right edge, e.g. label at Left 0 with
            ' Width 60 puts the combo at Left 61.
            cbo.Left = lbl.Left + lbl.Width + 1
        End If
        ' Runs for both children, so the control always ends exactly at the combo's right edge.
        Width = cbo.Right
    End Sub

    Public Event SelectedIndexChanged As System.EventHandler

    Private Sub _SelectedIndexChanged(ByVal sender As ComboBoxEx, ByVal e As System.EventArgs) Handles cbo.SelectedIndexChanged
        ' Re-raised with Me as sender, so handlers see the composite control rather than the inner
        ' combo.
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

End Class
