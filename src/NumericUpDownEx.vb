Imports System.ComponentModel
Imports System.Windows.Forms

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.NumericUpDown))> _
Class NumericUpDownEx
    Inherits NumericUpDown
    Public Sub New()
        Me.TextAlign = HorizontalAlignment.Right
        Me.ThousandsSeparator = True
        ' Holding an arrow steps through these increments in order, from 100 up to 100,000,000.
        Me.Accelerations.Add(New NumericUpDownAcceleration(2, 100))
        Me.Accelerations.Add(New NumericUpDownAcceleration(2, 1000))
        Me.Accelerations.Add(New NumericUpDownAcceleration(2, 10000))
        Me.Accelerations.Add(New NumericUpDownAcceleration(2, 100000))
        Me.Accelerations.Add(New NumericUpDownAcceleration(2, 1000000))
        Me.Accelerations.Add(New NumericUpDownAcceleration(2, 10000000))
        Me.Accelerations.Add(New NumericUpDownAcceleration(2, 100000000))
    End Sub
    ''' <summary>
    ''' Ends the text box where the up-down buttons begin, so right-aligned text is not drawn under
    ''' them (Mono lays the box out at full width).
    ''' </summary>
    Protected Overrides Sub OnLayout(e As LayoutEventArgs)
        MyBase.OnLayout(e)
        Controls(1).Width = Controls(0).Left
    End Sub
    ''' <summary>
    ''' A click on the arrows focuses the box first, as on Windows (Mono's arrows leave the focus
    ''' where it was), so handlers that write only while Focused see the user's change.
    ''' </summary>
    Public Overrides Sub UpButton()
        Me.Focus()
        MyBase.UpButton()
    End Sub
    Public Overrides Sub DownButton()
        Me.Focus()
        MyBase.DownButton()
    End Sub
    Protected Overrides Sub OnTextBoxTextChanged(source As Object, e As EventArgs)
        MyBase.OnTextBoxTextChanged(source, e)
        ' Text that is already a value within Minimum..Maximum is committed at once. Partial input,
        ' such as a cleared box or a first digit below Minimum, stays as typed until the box is
        ' validated, so a number can be typed digit by digit. The caret keeps its distance from the
        ' end, so a digit typed after "1234" became "1,234" still goes to the end.
        If IsNumeric(Me.Text) AndAlso Me.Text >= Me.Minimum AndAlso Me.Text <= Me.Maximum Then
            Dim box As TextBox = Controls(1)
            Dim fromEnd As Integer = box.TextLength - box.SelectionStart
            Me.ValidateEditText()
            box.SelectionStart = Math.Max(0, box.TextLength - fromEnd)
        End If
    End Sub
    ''' <summary>
    ''' Clamps to Minimum/Maximum instead of letting the base setter throw. This applies only when
    ''' the call is made through a NumericUpDownEx reference.
    ''' </summary>
    <DefaultValue(0F)> _
    Public Shadows Property Value As Decimal
        Get
            Return MyBase.Value
        End Get
        Set(value As Decimal)
            If value > Me.Maximum Then
                MyBase.Value = Me.Maximum
            ElseIf value < Me.Minimum Then
                MyBase.Value = Me.Minimum
            Else
                MyBase.Value = value
            End If
        End Set
    End Property
End Class
