' Draws a one-pixel underline after each paint: red while focused and editable, black otherwise.
' While focused and editable the background turns white, and the earlier color comes back on
' losing focus.
Namespace UnderlineTextBoxes
Friend Class UnderlineTextBox
    Inherits TextBoxControls.CustomTextBox


    ''' <summary>
    ''' Back color saved on GotFocus and put back on LostFocus.
    ''' </summary>
    Dim co As Color

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Base painting runs first so the underline lands on top of it.
        MyBase.WndProc(m)
        '重绘时，WM_PAINT消息
        If m.Msg = &HF Then
            'WM_PAINT = 0xF
            Using g As Graphics = Me.CreateGraphics
                If Me.Focused And Not Me.ReadOnly Then
                    Using p As New Pen(Color.Red, 1)
                        ' Height - 1 is the bottom pixel row.
                        g.DrawLine(p, 0, Me.Height - 1, Me.Width, Me.Height - 1)
                    End Using
                Else

                    Using p As New Pen(Color.Black, 1)
                        g.DrawLine(p, 0, Me.Height - 1, Me.Width, Me.Height - 1)
                    End Using
                End If
            End Using
        End If
    End Sub

    Private Sub UnderlineTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Saved even when ReadOnly, so LostFocus restores an unchanged color.
        co = BackColor
        If Not Me.ReadOnly Then
            BackColor = System.Drawing.Color.White
        End If
    End Sub


    Private Sub UnderlineTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        BackColor = co
    End Sub
End Class
End Namespace
