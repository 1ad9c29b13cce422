Namespace Combos
''' <summary>
''' ComboBox that shows HintText in grey while it is empty and unfocused. The hint is only
''' drawn; Text stays empty.
''' </summary>
Friend Class CustomComboBox
    Inherits ComboBox

    Private mHintText As String = ""

    Public Property HintText() As String
        Get
            Return mHintText
        End Get
        Set(ByVal value As String)
            mHintText = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        ' WM_PAINT: the hint goes over the finished box.
        If m.Msg = &HF AndAlso mHintText <> "" AndAlso Me.Text = "" AndAlso Not Me.Focused Then
            Using g As Graphics = Me.CreateGraphics()
                TextRenderer.DrawText(g, mHintText, Me.Font, New Rectangle(3, 0, Me.Width - SystemInformation.VerticalScrollBarWidth - 3, Me.Height), _
                                      SystemColors.GrayText, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            End Using
        End If
    End Sub
End Class
End Namespace
