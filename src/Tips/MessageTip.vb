Namespace Tips
''' <summary>
''' Tip shown in an App.DropDowns.ControlDropDown: a bordered box holding one message, sized to
''' fit it.
''' </summary>
Friend Class MessageTip
    Inherits Control

    Public Sub New()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        Me.BackColor = SystemColors.Info
        Me.ForeColor = SystemColors.InfoText
        Me.Padding = New Padding(6)
    End Sub

    ''' <summary>
    ''' Shows the message and sizes the box to it.
    ''' </summary>
    Public Sub ShowMessage(ByVal message As String)
        Me.Text = message
        Dim textSize As Size = TextRenderer.MeasureText(message, Me.Font)
        Me.Size = New Size(textSize.Width + Me.Padding.Horizontal, textSize.Height + Me.Padding.Vertical)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Using borderPen As New Pen(SystemColors.InfoText)
            e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width - 1, Me.Height - 1)
        End Using
        TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, Me.ClientRectangle, Me.ForeColor, _
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
End Class
End Namespace
