''' <summary>
''' Shows either a source or a destination rectangle as read-only text, and edits both through a
''' context menu with two sub-menus of four numeric fields each. Edits made in a focused field are
''' rebuilt into srcRect or dstRect. Their setters raise srcRectChanged or dstRectChanged, and the
''' class handles both events itself by calling UpdateView. UpdateView picks the text and which
''' sub-menu is visible from InandOut and ShowIn. Destination limits are kept as a right and a
''' bottom edge, and the width and height caps are recomputed from these whenever destination X or Y
''' changes.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Friend Class TextBoxRectangle
    Inherits System.Windows.Forms.TextBox

    Friend WithEvents mnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents numSrcX As CalneNex.ToolStripLabelNumericUpDown
    Friend WithEvents numSrcY As CalneNex.ToolStripLabelNumericUpDown
    Friend WithEvents numSrcWidth As CalneNex.ToolStripLabelNumericUpDown
    Friend WithEvents numSrcHeight As CalneNex.ToolStripLabelNumericUpDown
    Friend WithEvents numDstX As CalneNex.ToolStripLabelNumericUpDown
    Friend WithEvents numDstY As CalneNex.ToolStripLabelNumericUpDown
    Friend WithEvents numDstWidth As CalneNex.ToolStripLabelNumericUpDown
    Friend WithEvents numDstHeight As CalneNex.ToolStripLabelNumericUpDown

    Public Sub New()
        MyBase.New()
        Me.ReadOnly = True

        numSrcX = New ToolStripLabelNumericUpDown
        numSrcX.Caption = "X"
        numSrcY = New ToolStripLabelNumericUpDown
        numSrcY.Caption = "Y"
        numSrcWidth = New ToolStripLabelNumericUpDown
        numSrcWidth.Caption = "Width"
        numSrcHeight = New ToolStripLabelNumericUpDown
        numSrcHeight.Caption = "Height"
        mnuSrc = New System.Windows.Forms.ToolStripMenuItem("输入")
        mnuSrc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {numSrcX, numSrcY, numSrcWidth, numSrcHeight})
        ' The source sub-menu starts hidden and the destination one visible, until UpdateView sets
        ' both.
        mnuSrc.Visible = False

        numDstX = New ToolStripLabelNumericUpDown
        numDstX.Caption = "X"
        numDstY = New ToolStripLabelNumericUpDown
        numDstY.Caption = "Y"
        numDstWidth = New ToolStripLabelNumericUpDown
        numDstWidth.Caption = "Width"
        numDstHeight = New ToolStripLabelNumericUpDown
        numDstHeight.Caption = "Height"
        mnuDst = New System.Windows.Forms.ToolStripMenuItem("输出")
        mnuDst.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {numDstX, numDstY, numDstWidth, numDstHeight})

        mnu = New System.Windows.Forms.ContextMenuStrip
        mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mnuSrc, mnuDst})
    End Sub

    ''' <summary>
    ''' Together with _ShowIn, this selects the display mode in UpdateView. Both start False, which
    ''' UpdateView treats as destination-only mode.
    ''' </summary>
    Private _InandOut As Boolean
    Public Property InandOut As Boolean
        Get
            Return _InandOut
        End Get
        Set(ByVal value As Boolean)
            _InandOut = value
            ' UpdateView re-runs at once so the text and menu visibility follow the new mode.
            UpdateView()
        End Set
    End Property
    Private _ShowIn As Boolean
    Public Property ShowIn As Boolean
        Get
            Return _ShowIn
        End Get
        Set(ByVal value As Boolean)
            _ShowIn = value
            UpdateView()
        End Set
    End Property
    Public Property srcRect As System.Drawing.Rectangle
        Get
            ' The rectangle is rebuilt from the four fields on each read, with each Decimal
            ' narrowed to Integer.
            Return New System.Drawing.Rectangle(numSrcX.Value, numSrcY.Value, numSrcWidth.Value, numSrcHeight.Value)
        End Get
        Set(ByVal value As System.Drawing.Rectangle)
            numSrcX.Value = value.X
            numSrcY.Value = value.Y
            numSrcWidth.Value = value.Width
            numSrcHeight.Value = value.Height
            ' The event is raised only after all four fields are written, so handlers read the
            ' complete new rectangle.
            RaiseEvent srcRectChanged(Me, New System.EventArgs())
        End Set
    End Property
    Public Property MaximumSrcX As Decimal
        Get
            Return numSrcX.Maximum
        End Get
        Set(ByVal value As Decimal)
            numSrcX.Maximum = value
        End Set
    End Property
    Public Property MaximumSrcY As Decimal
        Get
            Return numSrcY.Maximum
        End Get
        Set(ByVal value As Decimal)
            numSrcY.Maximum = value
        End Set
    End Property
    Public Property MaximumSrcWidth As Decimal
        Get
            Return numSrcWidth.Maximum
        End Get
        Set(ByVal value As Decimal)
            numSrcWidth.Maximum = value
        End Set
    End Property
    Public Property MaximumSrcHeight As Decimal
        Get
            Return numSrcHeight.Maximum
        End Get
        Set(ByVal value As Decimal)
            numSrcHeight.Maximum = value
        End Set
    End Property
    ''' <summary>
    ''' Caps each source field at the image's size, so X and Width both range up to the image width,
    ''' and Y and Height up to its height. With no image, the 640 by 480 defaults apply. For
    ''' example, an 800 by 600 image lets X and Width each reach 800.
    ''' </summary>
    Public Sub MaximumSrc(ByVal img As System.Drawing.Image)
        If img Is Nothing Then
            MaximumSrcX = 640
            MaximumSrcY = 480
            MaximumSrcWidth = 640
            MaximumSrcHeight = 480
        Else
            With img
                MaximumSrcX = .Width
                MaximumSrcY = .Height
                MaximumSrcWidth = .Width
                MaximumSrcHeight = .Height
            End With
        End If

    End Sub
    Public Property dstRect As System.Drawing.Rectangle
        Get
            Return New System.Drawing.Rectangle(numDstX.Value, numDstY.Value, numDstWidth.Value, numDstHeight.Value)
        End Get
        Set(ByVal value As System.Drawing.Rectangle)
            numDstX.Value = value.X
            numDstY.Value = value.Y
            numDstWidth.Value = value.Width
            numDstHeight.Value = value.Height
            RaiseEvent dstRectChanged(Me, New System.EventArgs())
        End Set
    End Property
    Public Property MaximumDstX As Decimal
        Get
            Return numDstX.Maximum
        End Get
        Set(ByVal value As Decimal)
            numDstX.Maximum = value
        End Set
    End Property
    Public Property MaximumDstY As Decimal
        Get
            Return numDstY.Maximum
        End Get
        Set(ByVal value As Decimal)
            numDstY.Maximum = value
        End Set
    End Property
    Public Property MaximumDstWidth As Decimal
        Get
            Return numDstWidth.Maximum
        End Get
        Set(ByVal value As Decimal)
            numDstWidth.Maximum = value
        End Set
    End Property
    Public Property MaximumDstHeight As Decimal
        Get
            Return numDstHeight.Maximum
        End Get
        Set(ByVal value As Decimal)
            numDstHeight.Maximum = value
        End Set
    End Property
    ' 连带 maximum width 一起设定，替换实现，弥补上述不足
    Private _maximumDstRight As Decimal
    ''' <summary>
    ''' Stores the right edge and derives two caps from it: X may reach the edge itself, and Width
    ''' may reach only the space left after the current X. For example, a right edge of 640 with X
    ''' at 100 caps Width at 540.
    ''' </summary>
    Public Property MaximumDstRight As Decimal
        Get
            Return _maximumDstRight
        End Get
        Set(ByVal value As Decimal)
            _maximumDstRight = value
            MaximumDstX = value
            MaximumDstWidth = value - numDstX.Value
        End Set
    End Property
    Private _maximumDstBottom As Decimal
    Public Property MaximumDstBottom As Decimal
        Get
            Return _maximumDstBottom
        End Get
        Set(ByVal value As Decimal)
            _maximumDstBottom = value
            MaximumDstY = value
            ' The same rule applies vertically. For example, a bottom edge of 480 with Y at 30
            ' caps Height at 450.
            MaximumDstHeight = value - numDstY.Value
        End Set
    End Property
    Public Sub MaximumDst(ByVal _Right As Integer, ByVal _Bottom As Integer)
        ' The right and bottom setters touch separate fields, so their order here does not matter.
        MaximumDstRight = _Right
        MaximumDstBottom = _Bottom
    End Sub

    Private Sub txt_Click(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.EventArgs) Handles MyBase.Click
        ' Opens the menu at the box's left edge, directly below it.
        mnu.Show(Me, 0, Me.Height)
    End Sub

    Private Sub num_ValueChanged(ByVal sender As CalneNex.ToolStripLabelNumericUpDown, ByVal e As System.EventArgs) Handles numSrcX.ValueChanged, numSrcY.ValueChanged, numSrcWidth.ValueChanged, numSrcHeight.ValueChanged, numDstX.ValueChanged, numDstY.ValueChanged, numDstWidth.ValueChanged, numDstHeight.ValueChanged
        ' The width and height caps follow every change of destination X or Y, whether it came
        ' from the menu or from dstRect. This keeps X plus Width within MaximumDstRight and Y plus
        ' Height within MaximumDstBottom.
        If sender Is numDstX Then
            ' For example, with MaximumDstRight at 640, moving X to 200 lowers the Width cap to
            ' 440.
            MaximumDstWidth = MaximumDstRight - sender.Value
        ElseIf sender Is numDstY Then
            MaximumDstHeight = MaximumDstBottom - sender.Value
        End If
        ' Only a change in the focused field rebuilds a rectangle. Writes that the srcRect and
        ' dstRect setters make to unfocused fields are skipped here, so a setter raises its event
        ' once instead of re-entering for each field.
        If sender.Focused Then
            ' A change in any of the four source fields rebuilds the whole source rectangle, and
            ' the setter then raises srcRectChanged, which refreshes the text.
            If sender Is numSrcX OrElse sender Is numSrcY OrElse sender Is numSrcWidth OrElse sender Is numSrcHeight Then
                srcRect = New System.Drawing.Rectangle(numSrcX.Value, numSrcY.Value, numSrcWidth.Value, numSrcHeight.Value)
            ElseIf sender Is numDstX OrElse sender Is numDstY OrElse sender Is numDstWidth OrElse sender Is numDstHeight Then
                ' The four destination fields work the same way, ending in dstRectChanged.
                dstRect = New System.Drawing.Rectangle(numDstX.Value, numDstY.Value, numDstWidth.Value, numDstHeight.Value)
            End If
        End If
    End Sub

    '=======================================================
    '服务于 srcRectChanged
    '=======================================================
    Public Event srcRectChanged(ByVal sender As TextBoxRectangle, ByVal e As System.EventArgs)

    Private Sub _srcRectChanged(ByVal sender As TextBoxRectangle, ByVal e As System.EventArgs) Handles Me.srcRectChanged
        ' The text is refreshed on every source change, even when the destination is being shown.
        UpdateView()
    End Sub

    '=======================================================
    '服务于 dstRectChanged
    '=======================================================
    Public Event dstRectChanged(ByVal sender As TextBoxRectangle, ByVal e As System.EventArgs)

    Private Sub _dstRectChanged(ByVal sender As TextBoxRectangle, ByVal e As System.EventArgs) Handles Me.dstRectChanged
        UpdateView()
    End Sub

    Public Sub UpdateView()
        ' With InandOut True, only one sub-menu is visible at a time. ShowIn picks the source,
        ' shown as plain rectangle text, or the destination, prefixed with @.
        If InandOut Then
            If ShowIn Then
                Me.Text = srcRect.ToString()
                mnuSrc.Visible = True
                mnuDst.Visible = False
            Else
                ' For example, the destination may show as @{X=10,Y=20,Width=100,Height=50}.
                Me.Text = "@" & dstRect.ToString()
                mnuSrc.Visible = False
                mnuDst.Visible = True
            End If
        Else
            ' With InandOut False, the text always shows the destination and the source sub-menu
            ' stays hidden. ShowIn then only hides or shows the destination sub-menu.
            Me.Text = "@" & dstRect.ToString()
            mnuSrc.Visible = False
            If ShowIn Then
                mnuDst.Visible = False
            Else
                mnuDst.Visible = True
            End If
        End If
    End Sub

End Class
