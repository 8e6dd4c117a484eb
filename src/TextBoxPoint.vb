''' <summary>
''' Shows a point as read-only text and lets the user edit it through a drop-down menu with two
''' labelled numeric fields, X and Y. Clicking the box opens that menu under it. An edit in either
''' field is routed back through 坐标, whose setter raises PointChanged, and the class's own handler
''' of that event rewrites the text through UpdateView. GetBytes packs the current point into bytes
''' for callers.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Friend Class TextBoxPoint
    Inherits System.Windows.Forms.TextBox

    Friend WithEvents mnu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents numX As ToolStripLabelNumericUpDown
    Friend WithEvents numY As ToolStripLabelNumericUpDown

    Public Sub New()
        MyBase.New()
        ' Read-only, so the shown text changes only through UpdateView and cannot be typed over.
        Me.ReadOnly = True

        numX = New ToolStripLabelNumericUpDown
        numX.Caption = "X"
        numY = New ToolStripLabelNumericUpDown
        numY.Caption = "Y"

        mnu = New System.Windows.Forms.ContextMenuStrip
        mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {numX, numY})

        ' These are the default caps for both fields until a caller assigns other maxima.
        MaximumX = 640
        MaximumY = 480
    End Sub

    Public Property 坐标 As Point
        Get
            ' The point is rebuilt from the fields on each read, so it always matches what the
            ' menu shows. The Decimal values are narrowed to Integer here.
            Return New Point(numX.Value, numY.Value)
        End Get
        Set(ByVal value As Point)
            ' Writing the point always raises PointChanged once, which refreshes the text, even when
            ' the point is unchanged. The fields' own ValueChanged is not written back meanwhile.
            setting = True
            numX.Value = value.X
            numY.Value = value.Y
            setting = False
            RaiseEvent PointChanged(Me, New System.EventArgs())
        End Set
    End Property
    Public Property MaximumX As Decimal
        Get
            Return numX.Maximum
        End Get
        Set(ByVal value As Decimal)
            numX.Maximum = value
        End Set
    End Property
    Public Property MaximumY As Decimal
        Get
            Return numY.Maximum
        End Get
        Set(ByVal value As Decimal)
            numY.Maximum = value
        End Set
    End Property
    Public Function GetBytes() As Byte()
        ' The result holds X and then Y, each as a two-byte unsigned value in BitConverter's
        ' machine byte order. The two parts go to mArray.ArrayCombine in that order.
        Dim sb(1)() As Byte
        sb(0) = BitConverter.GetBytes(CType(坐标.X, UInt16))
        sb(1) = BitConverter.GetBytes(CType(坐标.Y, UInt16))
        Return mArray.ArrayCombine(sb)
    End Function


    Private Sub txt_Click(ByVal sender As System.Windows.Forms.TextBox, ByVal e As System.EventArgs) Handles MyBase.Click
        ' Opens the menu at the box's left edge, directly below it.
        mnu.Show(Me, 0, Me.Height)
    End Sub

    Private setting As Boolean     ' True while 坐标 writes the fields

    Private Sub num_ValueChanged(ByVal sender As CalneNex.ToolStripLabelNumericUpDown, ByVal e As System.EventArgs) Handles numX.ValueChanged, numY.ValueChanged
        ' Assigning through the property sends user edits down the same path as code writes, so
        ' PointChanged is raised in both cases.
        If Not setting Then 坐标 = New Point(numX.Value, numY.Value)
    End Sub

    '=======================================================
    '服务于 PointChanged
    '=======================================================

    Public Event PointChanged(ByVal sender As TextBoxPoint, ByVal e As System.EventArgs)

    Private Sub _PointChanged(ByVal sender As TextBoxPoint, ByVal e As System.EventArgs) Handles Me.PointChanged
        UpdateView()
    End Sub


    Public Sub UpdateView()
        ' Point.ToString gives text such as {X=3,Y=5}.
        Me.Text = 坐标.ToString()
    End Sub

End Class
