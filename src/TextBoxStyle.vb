''' <summary>
''' Shows a style value as read-only text and edits it through a context menu that drops below the
''' box on click, holding a style combo and a duration spinner. The 风格 getter builds a value from
''' the two menu controls, and its setter writes them back, then raises StyleChanged, whose own
''' handler rewrites Text from that value. Changes in either menu control are sent back through the
''' same setter, so the text follows edits made in the menu.
''' </summary>
<ToolboxBitmap(GetType(TextBox))> Friend Class TextBoxStyle : Inherits TextBox

    Friend WithEvents mnu As ContextMenuStrip
    Friend WithEvents cboStyle As ToolStripLabelComboBox
    Friend WithEvents numDuration As ToolStripLabelNumericUpDown

    Sub New()
        Me.ReadOnly = True

        cboStyle = New ToolStripLabelComboBox() _
            With {.Caption = "Style"}

        numDuration = New ToolStripLabelNumericUpDown() _
            With {.Caption = "Duration"}

        mnu = New ContextMenuStrip()
        mnu.Items.AddRange(New ToolStripItem() {cboStyle, numDuration})

        MaximumDuration = UInt16.MaxValue
    End Sub

    <ComponentModel.Browsable(False)> Public Property 风格() As cEA.风格
        Get
            Return New cEA.风格(cboStyle.Value, numDuration.Value)
        End Get
        Set(ByVal Value As cEA.风格)
            cboStyle.Value = Value._Style

            ' When mEA.文字风格类型 reports 4 for the chosen style, duration is forced to 0. Otherwise a
            ' stored duration of 0 is shown as 1, so a style set with duration 0 comes back from
            ' the getter with duration 1.
            If mEA.文字风格类型(cboStyle.Value) = 4 Then
                numDuration.Value = 0
            ElseIf Value._Duration = 0 Then
                numDuration.Value = 1
            Else
                numDuration.Value = Value._Duration
            End If

            RaiseEvent StyleChanged(Me, New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes only the combo's value, and this setter raises no StyleChanged of its own;
    ''' any refresh comes through the combo's change handler.
    ''' </summary>
    Public Property Value() As Int32
        Get
            Return cboStyle.Value
        End Get
        Set(ByVal value As Int32)
            cboStyle.Value = value
        End Set
    End Property

    Public ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            Return cboStyle.Items
        End Get
    End Property

    Public Property MaximumDuration As Decimal
        Get
            Return numDuration.Maximum
        End Get
        Set(value As Decimal)
            numDuration.Maximum = value
        End Set
    End Property

    Private Sub txt_Click(sender As TextBox, e As EventArgs) _
        Handles Me.Click

        mnu.Show(Me, 0, Height)
    End Sub

    Private Sub cbo_SelectedIndexChanged(sender As ToolStripLabelComboBox, e As EventArgs) _
        Handles cboStyle.SelectedIndexChanged

        风格 = New cEA.风格(cboStyle.Value, numDuration.Value)

        ' A change made through the focused combo shows the menu again beneath the box, while a
        ' change set from code leaves the menu as it is.
        If cboStyle.Focused Then
            mnu.Show(Me, 0, Height)
        End If
    End Sub

    Private Sub num_ValueChanged(sender As ToolStripLabelNumericUpDown, e As EventArgs) _
        Handles numDuration.ValueChanged

        风格 = New cEA.风格(cboStyle.Value, numDuration.Value)
    End Sub

    Public Event StyleChanged(sender As TextBoxStyle, e As EventArgs)

    Private Sub _StyleChanged(sender As TextBoxStyle, e As EventArgs) _
        Handles Me.StyleChanged

        UpdateView()
    End Sub

    Sub UpdateView()
        Text = Me.风格.ToString()
    End Sub

End Class
