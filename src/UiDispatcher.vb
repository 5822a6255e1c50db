''' <summary>
''' Runs a handler later from the message loop, so that the event being handled (a tool button's
''' click) finishes first.
''' </summary>
Public NotInheritable Class UiDispatcher

    Private Sub New()
    End Sub

    ''' <summary>
    ''' A one-shot timer queues the call: its tick is handled only once the message loop runs
    ''' again, after the current handler has returned. It must be called on the UI thread.
    ''' </summary>
    Public Shared Sub InvokeLater(ByVal handler As EventHandler, ByVal sender As Object, ByVal e As EventArgs)
        Dim timer As New System.Windows.Forms.Timer()
        timer.Interval = 1
        AddHandler timer.Tick, Sub(tickSender As Object, tickArgs As EventArgs)
                                   timer.Dispose()
                                   handler(sender, e)
                               End Sub
        timer.Start()
    End Sub

End Class
