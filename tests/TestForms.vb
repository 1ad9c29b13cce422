''' <summary>
''' Shared test helpers for driving forms: pumping the message loop, and answering the modal
''' dialogs that a handler opens from a timer that runs inside their modal loop.
''' </summary>
Friend Module TestForms
    ''' <summary>
    ''' Pumps the test thread's messages (worker completions, timers) until done holds; fails after
    ''' 20 seconds.
    ''' </summary>
    Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(20)
        While Not done()
            Assert.True(Date.Now < deadline, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Runs the action on the first shown dialog of type T; the returned timer's Tag is True once
    ''' it did.
    ''' </summary>
    Function AnswerWhenShown(Of T As Form)(ByVal action As Action(Of T)) As Timer
        Dim timer As New Timer() With {.Interval = 50, .Tag = False}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If TypeOf open Is T AndAlso open.Visible Then
                                           timer.Stop()
                                           timer.Tag = True
                                           action(DirectCast(open, T))
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function
End Module

''' <summary>
''' Answers every message or confirmation dialog OK while it is alive.
''' </summary>
Friend NotInheritable Class DialogAnswerer
    Implements IDisposable
    Private ReadOnly timer As New Timer() With {.Interval = 50}

    Sub New()
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not open.Visible Then Continue For
                                       If TypeOf open Is Dialogs.AboutDialog Then CType(open, Dialogs.AboutDialog).CommandLink1.PerformClick()
                                       If TypeOf open Is App.Prompts.ConfirmDialog Then CType(open, App.Prompts.ConfirmDialog).CommandLink1.PerformClick()
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
