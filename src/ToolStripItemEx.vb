''' <summary>
''' Tool strip items: a button that draws its own border, and hosts that put a labelled combo box, a
''' labelled numeric up-down, a media player or a plain numeric up-down into a tool strip or menu.
''' Each host builds its control in its constructor, exposes it through a typed property, and
''' forwards selected properties straight to it. The hosts with events hook the inner control's
''' change event when ToolStripControlHost subscribes control events and unhook it on unsubscribe,
''' then re-raise it with the item itself as sender. The two labelled hosts are the ones
''' TextBoxStyle and TextBoxTimeline place in their menus.
''' </summary>
Friend Class ToolStripButtonEx : Inherits ToolStripButton
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' For a one-pixel pen, DrawRectangle covers Width+1 by Height+1 pixels, so one is
        ' subtracted to keep the right and bottom edges inside the item.
        Dim r As New Rectangle(0, 0, Width - 1, Height - 1)

        Dim p As Pen
        ' Bounds is in the parent strip's coordinates, so the screen mouse position is converted
        ' to the parent's client space before the hit test. A pointer over the button gets the
        ' highlight colour; anywhere else the border uses the text colour.
        If Bounds.Contains(Parent.PointToClient(Control.MousePosition)) Then
            p = New Pen(SystemColors.Highlight)
        Else
            p = New Pen(ForeColor)
        End If

        e.Graphics.DrawRectangle(p, r)
        p.Dispose()
    End Sub
End Class

<ToolboxBitmap(GetType(ComboBox))> _
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(
        System.Windows.Forms.Design.ToolStripItemDesignerAvailability.All)>
Friend Class ToolStripLabelComboBox : Inherits ToolStripControlHost

    Public Sub New()
        MyBase.New(New LabelComboBox())
    End Sub

    Public ReadOnly Property LabelComboBox() As LabelComboBox
        Get
            ' The constructor hands the base a LabelComboBox, so this cast yields that same
            ' control.
            Return TryCast(Control, LabelComboBox)
        End Get
    End Property

    Public Property Caption() As String
        Get
            Return LabelComboBox.Caption
        End Get
        Set(ByVal value As String)
            LabelComboBox.Caption = value
        End Set
    End Property

    Public Property Value() As Int32
        Get
            Return LabelComboBox.Value
        End Get
        Set(ByVal value As Int32)
            LabelComboBox.Value = value
        End Set
    End Property

    Public ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            ' Reaches through to the inner combo's item list, so adding items here fills the
            ' menu's combo directly.
            Return LabelComboBox.cbo.Items
        End Get
    End Property

    ''' <summary>
    ''' Reports focus of the hosted control, which TextBoxStyle checks to tell a user selection from
    ''' one set in code.
    ''' </summary>
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Return LabelComboBox.Focused
        End Get
    End Property

    ''' <summary>
    ''' The base calls this when the hosted control is attached and calls the matching unsubscribe
    ''' when it is detached, so the forwarding handler lives exactly as long as the control is
    ''' hosted.
    ''' </summary>
    Protected Overrides Sub OnSubscribeControlEvents(c As Control)
        MyBase.OnSubscribeControlEvents(c)
        AddHandler LabelComboBox.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
    End Sub
    Protected Overrides Sub OnUnsubscribeControlEvents(c As Control)
        MyBase.OnUnsubscribeControlEvents(c)
        RemoveHandler LabelComboBox.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
    End Sub

    Public Event SelectedIndexChanged As EventHandler

    ''' <summary>
    ''' Re-raises with the item as sender, which lets TextBoxStyle declare its handler's sender as
    ''' ToolStripLabelComboBox.
    ''' </summary>
    Public Sub OnSelectedIndexChanged(sender As Object, e As EventArgs)
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

End Class

''' <summary>
''' Same pattern as ToolStripLabelComboBox, hosting a LabelNumericUpDown and re-raising its
''' ValueChanged.
''' </summary>
<ToolboxBitmap(GetType(NumericUpDown))> _
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(
    System.Windows.Forms.Design.ToolStripItemDesignerAvailability.All)>
Friend Class ToolStripLabelNumericUpDown : Inherits ToolStripControlHost

    Public Sub New()
        MyBase.New(New LabelNumericUpDown())
    End Sub

    Public ReadOnly Property LabelNumericUpDown() As LabelNumericUpDown
        Get
            Return TryCast(Control, LabelNumericUpDown)
        End Get
    End Property

    Public Property Caption() As String
        Get
            Return LabelNumericUpDown.Caption
        End Get
        Set(ByVal value As String)
            LabelNumericUpDown.Caption = value
        End Set
    End Property

    ''' <summary>
    ''' TextBoxStyle and TextBoxTimeline set this to cap their spinners at 65535.
    ''' </summary>
    Public Property Maximum() As Decimal
        Get
            Return LabelNumericUpDown.Maximum
        End Get
        Set(ByVal value As Decimal)
            LabelNumericUpDown.Maximum = value
        End Set
    End Property

    Public Property Minimum() As Decimal
        Get
            Return LabelNumericUpDown.Minimum
        End Get
        Set(ByVal value As Decimal)
            LabelNumericUpDown.Minimum = value
        End Set
    End Property

    Public Property Value() As Decimal
        Get
            Return LabelNumericUpDown.Value
        End Get
        Set(ByVal value As Decimal)
            LabelNumericUpDown.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards focus of the hosted labelled spinner rather than of the host item.
    ''' </summary>
    Public Overrides ReadOnly Property Focused() As Boolean
        Get
            Return LabelNumericUpDown.Focused
        End Get
    End Property

    Protected Overrides Sub OnSubscribeControlEvents(c As Control)
        MyBase.OnSubscribeControlEvents(c)
        AddHandler LabelNumericUpDown.ValueChanged, AddressOf OnValueChanged
    End Sub
    Protected Overrides Sub OnUnsubscribeControlEvents(c As Control)
        MyBase.OnUnsubscribeControlEvents(c)
        RemoveHandler LabelNumericUpDown.ValueChanged, AddressOf OnValueChanged
    End Sub

    Public Event ValueChanged As EventHandler

    ''' <summary>
    ''' Sender becomes this item, matching the ToolStripLabelNumericUpDown sender type that the text
    ''' boxes declare in their handlers.
    ''' </summary>
    Public Sub OnValueChanged(sender As Object, e As EventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub

End Class

Friend Class ToolStripMediaPlayer : Inherits ToolStripControlHost

    Public Sub New()
        MyBase.New(New MediaPlayer())
    End Sub

    Public ReadOnly Property MediaPlayer() As MediaPlayer
        Get
            Return TryCast(Control, MediaPlayer)
        End Get
    End Property

    ''' <summary>
    ''' The designer treats an empty string as the default, so Music is only serialized once it
    ''' holds something else.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    Public Property Music As String
        Get
            Return MediaPlayer.Music
        End Get
        Set(value As String)
            MediaPlayer.Music = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the Size set on the item. Mono's host would take the hosted control's preferred size
    ''' instead, which leaves the player too narrow for its buttons.
    ''' </summary>
    Public Overrides Function GetPreferredSize(constrainingSize As Size) As Size
        Return Size
    End Function

End Class

<ToolboxBitmap(GetType(NumericUpDown))> _
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(
    System.Windows.Forms.Design.ToolStripItemDesignerAvailability.All)>
Friend Class ToolStripNumericUpDown : Inherits ToolStripControlHost

    Public Sub New()
        ' Hosts NumericUpDownEx rather than a plain NumericUpDown, and the NumericUpDown property
        ' casts back to that type.
        MyBase.New(New NumericUpDownEx())
    End Sub

    Public ReadOnly Property NumericUpDown() As NumericUpDownEx
        Get
            Return TryCast(Control, NumericUpDownEx)
        End Get
    End Property

    ''' <summary>
    ''' These formatting and range properties pass straight to the hosted spinner, and the item
    ''' itself keeps no state for them.
    ''' </summary>
    Public Property DecimalPlaces() As Integer
        Get
            Return NumericUpDown.DecimalPlaces
        End Get
        Set(ByVal value As Integer)
            NumericUpDown.DecimalPlaces = value
        End Set
    End Property

    Public Property Increment() As [Decimal]
        Get
            Return NumericUpDown.Increment
        End Get
        Set(ByVal value As [Decimal])
            NumericUpDown.Increment = value
        End Set
    End Property

    Public Property ThousandsSeparator() As Boolean
        Get
            Return NumericUpDown.ThousandsSeparator
        End Get
        Set(ByVal value As Boolean)
            NumericUpDown.ThousandsSeparator = value
        End Set
    End Property

    Public Property Maximum() As Decimal
        Get
            Return NumericUpDown.Maximum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDown.Maximum = value
        End Set
    End Property

    Public Property Minimum() As Decimal
        Get
            Return NumericUpDown.Minimum
        End Get
        Set(ByVal value As Decimal)
            NumericUpDown.Minimum = value
        End Set
    End Property

    Public Property Value() As Decimal
        Get
            Return NumericUpDown.Value
        End Get
        Set(ByVal value As Decimal)
            NumericUpDown.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same subscribe and unsubscribe pairing as the labelled hosts, here for the
    ''' spinner's ValueChanged.
    ''' </summary>
    Protected Overrides Sub OnSubscribeControlEvents(c As Control)
        MyBase.OnSubscribeControlEvents(c)
        AddHandler NumericUpDown.ValueChanged, AddressOf OnValueChanged
    End Sub
    Protected Overrides Sub OnUnsubscribeControlEvents(c As Control)
        MyBase.OnUnsubscribeControlEvents(c)
        RemoveHandler NumericUpDown.ValueChanged, AddressOf OnValueChanged
    End Sub

    ''' <summary>
    ''' Keeps the Size set on the item. Mono's host would take the hosted control's preferred size
    ''' instead, which leaves no room for the number.
    ''' </summary>
    Public Overrides Function GetPreferredSize(constrainingSize As Size) As Size
        Return Size
    End Function

    Public Event ValueChanged As EventHandler

    Public Sub OnValueChanged(sender As Object, e As EventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub

End Class
