''' <summary>
''' Shows a start/end pair as read-only text and edits it through a context menu dropped below the
''' box on click, with one spinner for each bound. The 时间轴 getter builds the pair from the spinners,
''' and the setter writes both and raises TimelineChanged, whose own handler rewrites Text. A change
''' in either spinner goes back through that setter, so the text tracks menu edits.
''' </summary>
<ToolboxBitmap(GetType(TextBox))> Friend Class TextBoxTimeline : Inherits TextBox

    Friend WithEvents mnu As ContextMenuStrip

    Friend WithEvents numStart As ToolStripLabelNumericUpDown

    Friend WithEvents numEnd As ToolStripLabelNumericUpDown

    Sub New()
        Me.ReadOnly = True

        numStart = New ToolStripLabelNumericUpDown() _
            With {.Caption = "Start"}

        numEnd = New ToolStripLabelNumericUpDown() _
            With {.Caption = "End"}

        mnu = New ContextMenuStrip()
        mnu.Items.AddRange(New ToolStripItem() {numStart, numEnd})

        ' Both bounds start with a ceiling of 65535, and callers can lower each one separately
        ' through MaximumStart and MaximumEnd.
        MaximumStart = UInt16.MaxValue
        MaximumEnd = UInt16.MaxValue
    End Sub

    Property 时间轴() As cEA.时间轴
        Get
            Return New cEA.时间轴(numStart.Value, numEnd.Value)
        End Get
        Set(ByVal Value As cEA.时间轴)
            numStart.Value = Value._Start
            numEnd.Value = Value._End

            RaiseEvent TimelineChanged(Me, New EventArgs)
        End Set
    End Property

    Property MaximumStart() As Decimal
        Get
            Return numStart.Maximum
        End Get
        Set(ByVal value As Decimal)
            numStart.Maximum = value
        End Set
    End Property

    Public Property MaximumEnd() As Decimal
        Get
            Return numEnd.Maximum
        End Get
        Set(ByVal value As Decimal)
            numEnd.Maximum = value
        End Set
    End Property

    Private Sub txt_Click(sender As TextBox, e As EventArgs) _
        Handles Me.Click

        mnu.Show(Me, 0, Height)
    End Sub

    ''' <summary>
    ''' One handler serves both spinners and rebuilds the whole pair from their current values.
    ''' </summary>
    Private Sub num_ValueChanged(sender As ToolStripLabelNumericUpDown, e As EventArgs) _
        Handles numStart.ValueChanged, numEnd.ValueChanged

        时间轴 = New cEA.时间轴(numStart.Value, numEnd.Value)
    End Sub

    Public Event TimelineChanged(sender As TextBoxTimeline, e As EventArgs)

    Private Sub _TimelineChanged(sender As TextBoxTimeline, e As EventArgs) _
        Handles Me.TimelineChanged

        UpdateView()
    End Sub

    Sub UpdateView()
        Text = Me.时间轴.ToString()
    End Sub

End Class
