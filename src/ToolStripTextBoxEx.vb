' Wraps four custom text-box controls as ToolStrip items, so each can sit on a tool strip, menu or
' status bar. Each wrapper class creates its own control in its constructor and hands it to
' ToolStripControlHost. It then exposes that control's properties and methods by forwarding every
' get, set and call, so the wrappers keep no values of their own. The rectangle wrapper also
' listens to the control's two rectangle-change events while the control is hosted. It re-raises
' them from the item itself.
Imports System.Windows.Forms.Design

''' <summary>
''' All lets the designer offer this item on every kind of strip: ToolStrip, MenuStrip,
''' ContextMenuStrip and StatusStrip. ToolboxBitmap reuses the standard TextBox icon in the toolbox.
''' </summary>
<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.All)> _
<ToolboxBitmap(GetType(TextBox))> _
Friend Class ToolStripTextBoxStyle
    Inherits ToolStripControlHost

    ''' <summary>
    ''' The host takes ownership of a fresh control here, so every item gets its own separate
    ''' editor.
    ''' </summary>
    Public Sub New()
        MyBase.New(New TextBoxStyle())
    End Sub

    Public Overloads ReadOnly Property TextBox() As TextBoxStyle
        Get
            ' TryCast returns Nothing instead of throwing if the hosted control is some other
            ' type. Because the constructor always passes a TextBoxStyle, this normally returns
            ' that instance.
            Return TryCast(Control, TextBoxStyle)
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes go straight to the hosted control, so a value set on the control directly
    ''' shows up here too.
    ''' </summary>
    Public Overloads Property [风格]() As cEA.[风格]
        Get
            Return TextBox.[风格]
        End Get
        Set(ByVal value As cEA.[风格])
            TextBox.[风格] = value
        End Set
    End Property

    Public Overloads Property Value() As Integer
        Get
            Return TextBox.Value
        End Get
        Set(ByVal value As Integer)
            TextBox.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only: callers change the list through the returned collection rather than by replacing
    ''' it.
    ''' </summary>
    Public ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            Return TextBox.Items
        End Get
    End Property

    ''' <summary>
    ''' Like the other limits in this file, this is only relayed; any range checking happens in the
    ''' hosted control.
    ''' </summary>
    Public Overloads Property MaximumDuration() As Decimal
        Get
            Return TextBox.MaximumDuration
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumDuration = value
        End Set
    End Property

End Class

<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.All)> _
<ToolboxBitmap(GetType(TextBox))> _
Friend Class ToolStripTextBoxPoint
    Inherits ToolStripControlHost

    Public Sub New()
        ' Same pattern as above: the point editor is created once and owned by this item for its
        ' lifetime.
        MyBase.New(New TextBoxPoint())
    End Sub

    Public Overloads ReadOnly Property TextBox() As TextBoxPoint
        Get
            ' Gives callers typed access to the hosted TextBoxPoint. Every property below goes
            ' through it.
            Return TryCast(Control, TextBoxPoint)
        End Get
    End Property

    Public Overloads Property [坐标]() As Point
        Get
            Return TextBox.[坐标]
        End Get
        Set(ByVal value As Point)
            TextBox.[坐标] = value
        End Set
    End Property

    Public Overloads Property MaximumX() As Decimal
        Get
            Return TextBox.MaximumX
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumX = value
        End Set
    End Property

    Public Overloads Property MaximumY() As Decimal
        Get
            Return TextBox.MaximumY
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumY = value
        End Set
    End Property

    ''' <summary>
    ''' Passes the call through unchanged and returns whatever byte array the hosted control
    ''' produces.
    ''' </summary>
    Public Function GetBytes() As Byte()
        Return TextBox.GetBytes
    End Function

End Class

<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.All)> _
<ToolboxBitmap(GetType(TextBox))> _
Friend Class ToolStripTextBoxRectangle
    Inherits ToolStripControlHost

    Public Sub New()
        ' This wrapper is the only one here that also relays events, through the subscribe and
        ' unsubscribe overrides below.
        MyBase.New(New TextBoxRectangle())
    End Sub

    Public Overloads ReadOnly Property TextBox() As TextBoxRectangle
        Get
            Return TryCast(Control, TextBoxRectangle)
        End Get
    End Property

    Public Overloads Property InandOut() As Boolean
        Get
            Return TextBox.InandOut
        End Get
        Set(ByVal value As Boolean)
            TextBox.InandOut = value
        End Set
    End Property

    Public Overloads Property ShowIn() As Boolean
        Get
            Return TextBox.ShowIn
        End Get
        Set(ByVal value As Boolean)
            TextBox.ShowIn = value
        End Set
    End Property

    Public Overloads Property srcRect() As Rectangle
        Get
            Return TextBox.srcRect
        End Get
        Set(ByVal value As Rectangle)
            TextBox.srcRect = value
        End Set
    End Property

    Public Overloads Property MaximumSrcX() As Decimal
        Get
            Return TextBox.MaximumSrcX
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumSrcX = value
        End Set
    End Property

    Public Overloads Property MaximumSrcY() As Decimal
        Get
            Return TextBox.MaximumSrcY
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumSrcY = value
        End Set
    End Property

    Public Overloads Property MaximumSrcWidth() As Decimal
        Get
            Return TextBox.MaximumSrcWidth
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumSrcWidth = value
        End Set
    End Property

    Public Overloads Property MaximumSrcHeight() As Decimal
        Get
            Return TextBox.MaximumSrcHeight
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumSrcHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards the bitmap to the control, which sets its source limits from it. This item keeps no
    ''' copy.
    ''' </summary>
    Public Sub MaximumSrc(ByVal bmp As Bitmap)
        TextBox.MaximumSrc(bmp)
    End Sub

    Public Overloads Property dstRect() As Rectangle
        Get
            Return TextBox.dstRect
        End Get
        Set(ByVal value As Rectangle)
            TextBox.dstRect = value
        End Set
    End Property

    Public Overloads Property MaximumDstX() As Decimal
        Get
            Return TextBox.MaximumDstX
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumDstX = value
        End Set
    End Property

    Public Overloads Property MaximumDstY() As Decimal
        Get
            Return TextBox.MaximumDstY
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumDstY = value
        End Set
    End Property

    Public Overloads Property MaximumDstWidth() As Decimal
        Get
            Return TextBox.MaximumDstWidth
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumDstWidth = value
        End Set
    End Property

    Public Overloads Property MaximumDstHeight() As Decimal
        Get
            Return TextBox.MaximumDstHeight
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumDstHeight = value
        End Set
    End Property

    Public Overloads Property MaximumDstRight() As Decimal
        Get
            Return TextBox.MaximumDstRight
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumDstRight = value
        End Set
    End Property

    Public Overloads Property MaximumDstBottom() As Decimal
        Get
            Return TextBox.MaximumDstBottom
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumDstBottom = value
        End Set
    End Property

    ''' <summary>
    ''' Both values are passed through as given; the control decides how they affect the destination
    ''' limits.
    ''' </summary>
    Public Sub MaximumDst(ByVal _Right As Integer, ByVal _Bottom As Integer)
        TextBox.MaximumDst(_Right, _Bottom)
    End Sub

    ''' <summary>
    ''' ToolStripControlHost calls this when the control becomes hosted. The base call must stay, so
    ''' the standard control events are still wired alongside the two rectangle events.
    ''' </summary>
    Protected Overrides Sub OnSubscribeControlEvents(ByVal c As Control)
        MyBase.OnSubscribeControlEvents(c)
        ' The handlers point at this item's public relay methods, so changes in the control
        ' surface as events of the item.
        AddHandler TextBox.srcRectChanged, New TextBoxRectangle.srcRectChangedEventHandler(AddressOf OnsrcRectChanged)
        AddHandler TextBox.dstRectChanged, New TextBoxRectangle.dstRectChangedEventHandler(AddressOf OndstRectChanged)
    End Sub

    ''' <summary>
    ''' Called when the control is released. It mirrors the subscription above, so the item stops
    ''' relaying once the control is no longer hosted.
    ''' </summary>
    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal c As Control)
        MyBase.OnUnsubscribeControlEvents(c)
        ' A freshly built delegate still removes the earlier one, because delegate equality
        ' compares the target and the method, not the delegate instance.
        RemoveHandler TextBox.srcRectChanged, New TextBoxRectangle.srcRectChangedEventHandler(AddressOf OnsrcRectChanged)
        RemoveHandler TextBox.dstRectChanged, New TextBoxRectangle.dstRectChangedEventHandler(AddressOf OndstRectChanged)
    End Sub


    ''' <summary>
    ''' Raised with Me as sender, so listeners get the ToolStrip item, not the inner control. The
    ''' original sender is dropped, and e is passed on unchanged.
    ''' </summary>
    Public Event srcRectChanged As EventHandler
    Public Sub OnsrcRectChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent srcRectChanged(Me, e)
    End Sub

    Public Event dstRectChanged As EventHandler
    ''' <summary>
    ''' Works the same way as the source relay, for the destination rectangle.
    ''' </summary>
    Public Sub OndstRectChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent dstRectChanged(Me, e)
    End Sub

End Class

<ToolStripItemDesignerAvailability(ToolStripItemDesignerAvailability.All)> _
<ToolboxBitmap(GetType(TextBox))> _
Friend Class ToolStripTextBoxTimeline
    Inherits ToolStripControlHost

    Public Sub New()
        ' The timeline editor is created and owned by this item, like the other three wrappers.
        MyBase.New(New TextBoxTimeline())
    End Sub

    Public Overloads ReadOnly Property TextBox() As TextBoxTimeline
        Get
            Return TryCast(Control, TextBoxTimeline)
        End Get
    End Property

    ''' <summary>
    ''' The value passes through untouched in both directions, in the control's own type.
    ''' </summary>
    Public Overloads Property [时间轴]() As cEA.[时间轴]
        Get
            Return TextBox.[时间轴]
        End Get
        Set(ByVal value As cEA.[时间轴])
            TextBox.[时间轴] = value
        End Set
    End Property

    Public Overloads Property MaximumStart() As Decimal
        Get
            Return TextBox.MaximumStart
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumStart = value
        End Set
    End Property

    Public Overloads Property MaximumEnd() As Decimal
        Get
            Return TextBox.MaximumEnd
        End Get
        Set(ByVal value As Decimal)
            TextBox.MaximumEnd = value
        End Set
    End Property

End Class
