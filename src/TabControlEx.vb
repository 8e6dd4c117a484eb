' Shows a tab control with tabs on the left and paints each tab header itself. The constructor
' turns on owner drawing, so OnDrawItem is called per tab. The selected tab is filled dark
' blue-grey with white text; the others get black text only, centred in the tab rectangle.
Imports System.Drawing
Imports System.Windows.Forms

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TabControl))> _
Class TabControlEx
    Inherits TabControl
    Public Sub New()
        DrawMode = TabDrawMode.OwnerDrawFixed
        Alignment = TabAlignment.Left
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Dim k As Rectangle = GetTabRect(e.Index)
        Dim myString As New System.Drawing.StringFormat
        myString.LineAlignment = StringAlignment.Center
        myString.Alignment = StringAlignment.Center
        ' State is a flag set, so the And isolates the Selected bit; a nonzero result converts to
        ' True.
        If (e.State And DrawItemState.Selected) Then
            Dim SolidBrush As New SolidBrush(Color.FromArgb(41, 57, 85))
            e.Graphics.FillRectangle(SolidBrush, k)
            SolidBrush.Dispose()
            e.Graphics.DrawString(TabPages(e.Index).Text, Font, Brushes.White, k, myString)
        Else
            e.Graphics.DrawString(TabPages(e.Index).Text, Font, Brushes.Black, k, myString)
        End If
        myString.Dispose()
    End Sub
End Class
