Namespace BSAsyncDialog
    ''' <summary>
    ''' Base form of the dialogs that run their work on a background worker: BeginAsyncIndication
    ''' shows the "please wait" panel in the middle of the form, EndAsyncIndication hides it.
    ''' </summary>
    Friend Class AsyncBaseDialog
        Inherits Form

        Private busyView As ProgressPanels.ProgressView

        Public Sub BeginAsyncIndication()
            If busyView Is Nothing Then
                busyView = New ProgressPanels.ProgressView()
                Controls.Add(busyView)
            End If
            busyView.SetTarget(Me)
            busyView.AlignToTarget()
            busyView.BringToFront()
            busyView.Running = True
        End Sub

        Public Sub EndAsyncIndication()
            busyView.Running = False
        End Sub
    End Class
End Namespace
