' Paints, as its own background, the parts of sibling controls that lie behind it and overlap it,
' so it appears see-through over them. OnPaintBackground walks those siblings from the backmost
' one forward. It renders each one to a bitmap and crops the overlap. It then draws the crop in
' this control's coordinates, followed by the centred BackgroundImage and a BackColor fill. A left
' click moves the control to the front and a right click to the back, which changes which siblings
' count as behind it on the next paint.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Windows.Forms

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))> _
Class PictureBoxEx
    Inherits PictureBox
    ''完全透明的PicB 可设置Backgroundimage
    ''且可显示同一父控件下 且在其下方 不透明的控件
    ''透明控件的Backcolor将会修改
    ''具体控件可用BringToFront和SendToBack控制

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Shadows the inherited TabIndex only to add Browsable(True), so it appears in the designer's
    ''' property grid; reads and writes go straight to the base.
    ''' </summary>
    <Browsable(True)> _
    Public Shadows Property TabIndex As Integer
        Get
            Return MyBase.TabIndex
        End Get
        Set(value As Integer)
            MyBase.TabIndex = value
        End Set
    End Property
    Protected Overrides Sub OnPaintBackground(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(e)

        Dim g As Graphics = e.Graphics

        If Me.Parent IsNot Nothing Then
            'Get the index of this PictureBox ex
            Dim myIndex As Integer = Me.Parent.Controls.GetChildIndex(Me)

            ' A higher child index is further back in the z-order, so this walks the siblings
            ' behind this control, backmost first, so nearer siblings paint over farther ones.
            For i As Integer = Me.Parent.Controls.Count - 1 To myIndex + 1 Step -1
                Dim c As Windows.Forms.Control = Me.Parent.Controls(i)

                If c.Visible AndAlso c.Bounds.IntersectsWith(Me.Bounds) Then
                    Dim clipRectangle As Rectangle = Rectangle.Intersect(c.Bounds, Me.Bounds)
                    ' Moves the overlap into the sibling's coordinates to crop its bitmap. For
                    ' example, a 100x100 sibling at (50,50) and this control at (80,60) sized
                    ' 40x40 overlap at (80,60,40,40), which becomes (30,10,40,40).
                    clipRectangle.Offset(-c.Left, -c.Top)
                    Dim full As New Bitmap(c.Width, c.Height)
                    c.DrawToBitmap(full, New Rectangle(0, 0, c.Width, c.Height))
                    Dim bmp As Bitmap = full.Clone(clipRectangle, PixelFormat.DontCare)
                    full.Dispose()
                    clipRectangle = Rectangle.Intersect(c.Bounds, Me.Bounds)
                    ' Same overlap, now relative to this control; in the example (80,60) minus
                    ' (80,60) gives (0,0,40,40), where the crop is drawn.
                    clipRectangle.Offset(-Me.Left, -Me.Top)

                    ' The last argument is the ImageAttributes applied while drawing the cropped
                    ' sibling.
                    g.DrawImage(bmp, clipRectangle, 0, 0, clipRectangle.Width, clipRectangle.Height, GraphicsUnit.Pixel, mBitmap.半透明)
                    bmp.Dispose()

                    If Me.BackgroundImage IsNot Nothing Then
                        ' Centres the image; "/" yields a Double that is rounded to even on
                        ' conversion, so a width of 100 and an image of 31 give 34.5 and then 34.
                        Dim xRectangle As New Rectangle((Me.Width - Me.BackgroundImage.Width) / 2, (Me.Height - Me.BackgroundImage.Height) / 2, Me.BackgroundImage.Width, Me.BackgroundImage.Height)
                        If xRectangle.IntersectsWith(clipRectangle) Then
                            g.DrawImage(Me.BackgroundImage, xRectangle)
                        End If
                    End If
                    Using br As New System.Drawing.SolidBrush(Me.BackColor)
                        g.FillRectangle(br, clipRectangle)
                    End Using
                End If
            Next
        End If

    End Sub
    Protected Overrides Sub OnMouseClick(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' After BringToFront every overlapping sibling lies behind and is painted; after
            ' SendToBack none do.
            Me.BringToFront()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Me.SendToBack()
        End If
    End Sub
End Class
