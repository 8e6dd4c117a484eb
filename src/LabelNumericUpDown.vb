' Combines a label and a numeric spinner into one control. Its caption, range and value properties
' pass straight through to the inner lbl and num controls. Size changes keep num placed just right
' of the label and fit the control's width to num, and num's value changes come back out as this
' control's own ValueChanged. ListViewEx adds form-specific column sizing, focuses and scrolls to
' each newly selected item, and reports clicks that land on no item.
Partial Class LabelNumericUpDown

    ''' <summary>
    ''' Browsable(True) lists the property in the designer's property grid, so Caption, Maximum,
    ''' Minimum and Value can all be set at design time.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property Caption() As String
        Get
            Return lbl.Text
        End Get
        Set(ByVal value As String)
            lbl.Text = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Maximum() As Decimal
        Get
            Return num.Maximum
        End Get
        Set(ByVal value As Decimal)
            num.Maximum = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Minimum() As Decimal
        Get
            Return num.Minimum
        End Get
        Set(ByVal value As Decimal)
            num.Minimum = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Value() As Decimal
        Get
            Return num.Value
        End Get
        Set(ByVal value As Decimal)
            num.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Focus is reported from the inner spinner, so the composite counts as focused only while num
    ''' holds focus.
    ''' </summary>
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Return num.Focused
        End Get
    End Property

    ''' <summary>
    ''' Only a label resize moves num, e.g. lbl.Left 0 and Width 40 put num.Left at 41; either
    ''' resize then makes the control end exactly at num's right edge.
    ''' </summary>
    Private Sub ctrl_SizeChanged(ByVal sender As Control, ByVal e As EventArgs) Handles lbl.SizeChanged, num.SizeChanged
        If sender Is lbl Then num.Left = lbl.Left + lbl.Width + 1
        Me.Width = num.Right
    End Sub

    Public Event ValueChanged As EventHandler
    ''' <summary>
    ''' The event is raised with Me as sender, so handlers see the composite control rather than the
    ''' inner spinner.
    ''' </summary>
    Private Sub _ValueChanged(ByVal sender As NumericUpDownEx, ByVal e As EventArgs) Handles num.ValueChanged
        RaiseEvent ValueChanged(Me, e)
    End Sub

End Class

<ToolboxBitmap(GetType(ListView))> _
Friend Class ListViewEx
    Inherits ListView

    ''' <summary>
    ''' Width -2 sizes a column to fit both its header and its content. In frmLvw.lvw every column
    ''' but the last is fitted and the last gets width 0, e.g. four columns give indices 0–2 fitted
    ''' and 3 hidden. In the two 动画 forms all columns are fitted, and any other list view is left
    ''' unchanged.
    ''' </summary>
    Public Shadows Sub AutoResizeColumns()
        Me.BeginUpdate()
        For Each itm As ColumnHeader In Me.Columns
            With itm
                If Me Is My.Forms.frmLvw.lvw Then
                    If .Index >= 0 AndAlso .Index <= Me.Columns.Count - 2 Then
                        .Width = -2
                    Else
                        .Width = 0
                    End If
                ElseIf Me.FindForm Is My.Forms.frm动画 OrElse Me.FindForm Is My.Forms.frmLvw动画 Then
                    If .Index >= 0 AndAlso .Index <= Me.Columns.Count - 1 Then
                        .Width = -2
                    Else
                        .Width = 0
                    End If
                End If
            End With
        Next
        Me.EndUpdate()
    End Sub

    ''' <summary>
    ''' Applies the frmLvw.lvw rule only to the listed indices: a listed last column is set to 0 and
    ''' the others to -2.
    ''' </summary>
    Public Shadows Sub AutoResizeColumn(ByVal ParamArray cols() As Integer)
        Me.BeginUpdate()
        For Each i As Integer In cols
            With Me.Columns(i)
                If Me Is My.Forms.frmLvw.lvw Then
                    If .Index >= 0 AndAlso .Index <= Me.Columns.Count - 2 Then
                        .Width = -2
                    Else
                        .Width = 0
                    End If
                End If
            End With
        Next
        Me.EndUpdate()
    End Sub

    Public Sub New()
        Me.DoubleBuffered = True
        Me.CreateHandle()
    End Sub

    Public Delegate Sub ItemSelectedEventHandler(ByVal sender As ListViewEx, ByVal e As ListViewItemSelectionChangedEventArgs)
    Public Event ItemSelected As ItemSelectedEventHandler
    ''' <summary>
    ''' The base handler runs first, then a selected item is focused and scrolled into view before
    ''' ItemSelected fires, while a deselected item just loses focus.
    ''' </summary>
    Protected Overrides Sub OnItemSelectionChanged(ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        MyBase.OnItemSelectionChanged(e)
        If e.IsSelected Then
            e.Item.Focused = True
            e.Item.EnsureVisible()
            RaiseEvent ItemSelected(Me, e)
        Else
            e.Item.Focused = False
        End If
    End Sub

    Public Delegate Sub ItemSelectionClearedEventHandler(ByVal sender As ListViewEx, ByVal e As EventArgs)
    Public Event ItemSelectionCleared As ItemSelectionClearedEventHandler
    ''' <summary>
    ''' Fires only when the mouse is released over empty space. It raises the event but clears no
    ''' selection itself.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim hit As ListViewHitTestInfo = Me.HitTest(e.Location)
        If hit.Item Is Nothing Then
            RaiseEvent ItemSelectionCleared(Me, New EventArgs)
        End If
    End Sub

End Class
